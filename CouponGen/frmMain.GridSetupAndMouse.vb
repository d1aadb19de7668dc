' Builds and fills the two grids on the main form, the layer stack grid and the structures grid,
' and turns mouse and key input on the structures grid into calls on the coupon engine.
' LoadStackInDataGrid first calls Initialise_StackDataGrid to rebuild the columns, then adds one
' row per stack layer, with a spacer row between each pair of layers.
' Initialise_StructuresDataGrid sets a fixed column order. The structures mouse handlers rely on
' that order: column 0 tells structure rows apart, column 1 holds the generate flag and column 3
' the structure ID. Highlight and generate changes go to _CEngineRef first, and _graphicsSurface
' is then invalidated or refreshed so the drawing shows the new engine state. The form fields
' _blnStackGridCTRLIsDown and _blnStackDataGridInitialising are set here and are part of the
' form's shared state.
Imports CouponGen.MConstants
Imports CouponEngine
Imports System.Xml.XPath
Imports System.Text
Imports System.Security.Policy
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports StackLayerData
Imports StackLayerData.CConstants
Imports ControlledImpedanceStructures

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Only releasing the Ctrl key is handled. The event is marked handled and its key press
    ''' suppressed, so the grid does no further processing of that key.
    ''' </summary>
    Private Sub dgvStack_KeyUp(sender As Object, e As KeyEventArgs) Handles dgvStack.KeyUp
        Select Case e.KeyCode
            Case Keys.ControlKey
                ControlKeyUp()
                e.Handled = True
                e.SuppressKeyPress = True

        End Select
    End Sub

    ''' <summary>
    ''' Clears the Ctrl flag that ControlKeyDown sets. Between the two calls,
    ''' _blnStackGridCTRLIsDown is True while Ctrl is held over the stack grid.
    ''' </summary>
    Private Sub ControlKeyUp()
        _blnStackGridCTRLIsDown = False
    End Sub


    Private Sub ControlKeyDown()
        _blnStackGridCTRLIsDown = True
    End Sub


    ''' <summary>
    ''' Rebuilds the stack grid's four columns from scratch: layer number, material bitmap,
    ''' localised type text, and the hidden type enum name. LoadStackInDataGrid calls this before
    ''' adding rows, so the cell indices 0 to 3 used there match the order in which columns are
    ''' added here.
    ''' </summary>
    Friend Sub Initialise_StackDataGrid()


        ' Held True only while the grid is torn down and rebuilt. It is set back to False after
        ' the last column is added.
        _blnStackDataGridInitialising = True

        ' The grid is unbound first so that the rows can be cleared directly, and so that no data
        ' source brings its rows back.
        dgvStack.DataSource = Nothing
        ' Each layer row owns its own 150 x 14 bitmap, so those bitmaps are disposed before the
        ' rows go. The Prepreg bitmap is one shared object placed in every spacer row. Disposing
        ' it would break the spacer rows of the next load, so it is skipped.
        For Each oldRow As DataGridViewRow In dgvStack.Rows
            If oldRow.Cells.Count > 1 AndAlso TypeOf oldRow.Cells(1).Value Is Bitmap AndAlso oldRow.Cells(1).Value IsNot _materialBitmaps.Prepreg Then
                DirectCast(oldRow.Cells(1).Value, Bitmap).Dispose()
            End If
        Next
        ' Columns are cleared before rows are added back. Every call therefore starts from an
        ' empty grid, and repeated loads do not stack up duplicate columns.
        dgvStack.Columns.Clear()
        dgvStack.Rows.Clear()

        dgvStack.AllowUserToResizeColumns = True
        dgvStack.AllowUserToResizeRows = False
        dgvStack.MultiSelect = False

        dgvStack.Font = New Font("Arial", 9)

        dgvStack.CellBorderStyle = DataGridViewCellBorderStyle.None
        ' A near-zero header width, together with hiding the headers, stops any header strip from
        ' taking space at the left of the grid.
        dgvStack.RowHeadersWidth = 4
        dgvStack.RowHeadersVisible = False
        dgvStack.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing '- forces the required size set above


        ' Layer numbers are right-aligned and the material images centred. Each column gets its
        ' own style object, so a later change to one column's style leaves the others alone.
        Dim styleRight As DataGridViewCellStyle = New DataGridViewCellStyle
        Dim styleCentre As DataGridViewCellStyle = New DataGridViewCellStyle
        styleRight.Alignment = DataGridViewContentAlignment.MiddleRight
        styleCentre.Alignment = DataGridViewContentAlignment.MiddleCenter

        Dim columnLayer As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnType As DataGridViewImageColumn = New DataGridViewImageColumn
        Dim columnLayerTypeName As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnLayerTypeID As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        ' Header texts come from the localised resource, except for the hidden ID column, whose
        ' header is a literal.
        columnLayer.HeaderText = _locStringResource.GetString("STR_LAYER")
        columnLayer.Name = "Layer"
        columnLayer.SortMode = DataGridViewColumnSortMode.NotSortable
        columnLayer.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnLayer.DefaultCellStyle = styleRight 'If you set to null value - it will take on the Columns Defaut style, else will use your value
        dgvStack.Columns.Add(columnLayer)

        columnType.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnType.ImageLayout = DataGridViewImageCellLayout.Normal
        columnType.HeaderText = _locStringResource.GetString("STR_MATERIALS")
        columnType.Name = "Materials"
        columnType.DefaultCellStyle = styleCentre
        columnType.SortMode = DataGridViewColumnSortMode.NotSortable
        dgvStack.Columns.Add(columnType)


        columnLayerTypeName.SortMode = DataGridViewColumnSortMode.NotSortable
        columnLayerTypeName.HeaderText = _locStringResource.GetString("STR_TYPE")
        columnLayerTypeName.Name = "Type"
        ' The type text column fills the remaining width. The number and image columns size to
        ' their cells, so resizing the window only widens the text column.
        columnLayerTypeName.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvStack.Columns.Add(columnLayerTypeName)

        ' This hidden column carries eLAYERTYPE names such as "SIGNAL". Code can then read a row's
        ' layer type without parsing the localised text in column 2.
        columnLayerTypeID.SortMode = DataGridViewColumnSortMode.NotSortable
        columnLayerTypeID.HeaderText = "Layer"
        columnLayerTypeID.Name = "Type"
        columnLayerTypeID.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        columnLayerTypeID.Visible = False
        dgvStack.Columns.Add(columnLayerTypeID)

        _blnStackDataGridInitialising = False

    End Sub

    ''' <summary>
    ''' Fills the stack grid from _stackUpData.LayersList in list order. Spacer rows are placed
    ''' between layers but not after the last one. With 3 layers the grid gets 5 rows: layers at
    ''' rows 0, 2 and 4, and spacers at rows 1 and 3.
    ''' </summary>
    Public Sub LoadStackInDataGrid()
        Dim intCount As Integer
        Dim rowL As DataGridViewRow
        Dim rowSpacer As DataGridViewRow
        Dim intLayerNumber As Integer


        ' The grid is rebuilt on every load, so columns, old rows and their bitmaps never carry
        ' over from an earlier stackup.
        Initialise_StackDataGrid()

        For intCount = 0 To _stackUpData.LayersList.Count - 1

            rowL = New DataGridViewRow()
            ' CreateCells builds cells that match the current columns. It must run after
            ' Initialise_StackDataGrid, or the cell indices 0 to 3 used below would not exist.
            rowL.CreateCells(dgvStack)

            With rowL

                intLayerNumber = _stackUpData.LayersList.Item(intCount).LayerNumber

                ' Cell 0 holds the layer number as an Integer. HighlightLayerInStackGrid compares
                ' against it, and relies on spacer rows holding "" here.
                .Cells.Item(0).Value = intLayerNumber

                ' Only SIGNAL, PLANE and MIXED fill cells 1 to 3. A layer of any other type gets a
                ' row with just its number, and with no bitmap or type text.
                If _stackUpData.LayersList.Item(intCount).LayerType = eLAYERTYPE.SIGNAL Then
                    ' Each layer row gets its own new blank 150 x 14 bitmap. That is why
                    ' Initialise_StackDataGrid disposes these bitmaps but not the shared Prepreg
                    ' image.
                    .Cells.Item(1).Value = New Bitmap(150, 14)
                    .Cells.Item(2).Value = _locStringResource.GetString("STR_SIGNAL")
                    .Cells.Item(3).Value = eLAYERTYPE.SIGNAL.ToString

                ElseIf _stackUpData.LayersList.Item(intCount).LayerType = eLAYERTYPE.PLANE Then
                    .Cells.Item(1).Value = New Bitmap(150, 14)
                    .Cells.Item(2).Value = _locStringResource.GetString("STR_PLANE")
                    .Cells.Item(3).Value = eLAYERTYPE.PLANE.ToString


                ElseIf _stackUpData.LayersList.Item(intCount).LayerType = eLAYERTYPE.MIXED Then

                    .Cells.Item(1).Value = New Bitmap(150, 14)

                    ' A mixed layer's text shows how it is processed: "(S)" when processed as a
                    ' signal layer and "(P)" when processed as a plane. For coupon styles STYLE1M
                    ' and STYLE_ATLAS_DELTA_L4_FINAL, both cases show " * " instead. If the
                    ' processing value is neither of these, cell 2 is left empty.
                    If _stackUpData.LayersList.Item(intCount).MixedLayerProcessing = CConstants.eMixedLayerProcessing.ProcessAsSignal Then
                        If _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1M OrElse _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then ' put a * for these two coupon styles as a place holder for now
                            .Cells.Item(2).Value = _locStringResource.GetString("STR_MIXED") & " * "
                        Else
                            .Cells.Item(2).Value = _locStringResource.GetString("STR_MIXED") & " (S)"
                        End If
                    ElseIf _stackUpData.LayersList.Item(intCount).MixedLayerProcessing = CConstants.eMixedLayerProcessing.ProcessAsPlane Then
                        If _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1M OrElse _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then ' put a * for these two coupon styles as a place holder for now
                            .Cells.Item(2).Value = _locStringResource.GetString("STR_MIXED") & " * "
                        Else
                            .Cells.Item(2).Value = _locStringResource.GetString("STR_MIXED") & " (P)"
                        End If

                    End If
                    ' The hidden column always holds MIXED for these rows, whatever the processing
                    ' choice, so code reading column 3 sees the layer type and not the processing
                    ' mode.
                    .Cells.Item(3).Value = eLAYERTYPE.MIXED.ToString


                End If
                .Height = 18  '- Mono draws no text in a row of 16 with this font
            End With
            dgvStack.Rows.Add(rowL)
            ' The check against Count - 1 leaves out the spacer after the last layer. That keeps
            ' the grid starting and ending on a layer row.
            If intCount < _stackUpData.LayersList.Count - 1 Then
                rowSpacer = New DataGridViewRow()
                rowSpacer.CreateCells(dgvStack)
                With rowSpacer
                    .Cells.Item(0).Value = ""
                    ' Every spacer row points at the same shared Prepreg bitmap instead of a copy.
                    ' This is why the dispose loop in Initialise_StackDataGrid must leave it
                    ' alone.
                    .Cells.Item(1).Value = _materialBitmaps.Prepreg
                    .Cells.Item(2).Value = ""
                    .Cells.Item(3).Value = ""
                    ' Spacer rows use the same height as layer rows, so the stack keeps an even
                    ' pitch.
                    .Height = 18
                End With

                dgvStack.Rows.Add(rowSpacer)
            End If
        Next

    End Sub


    ''' <summary>
    ''' Scans the structures in use and shows a single message if at least one of them is a coplanar
    ''' strips type. The loop stops at the first match, so the message appears at most once per
    ''' call, and not at all when the list is empty.
    ''' </summary>
    Private Sub CheckForCoplanarStrips()
        Dim intStruct_Count As Integer
        Dim blnCoplanarsFound As Boolean


        blnCoplanarsFound = False

        For intStruct_Count = 0 To _CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1

            If CStructuresMain.IsTypeAnyCoplanarStrips(_CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStruct_Count).Structure_MainType) = True Then
                blnCoplanarsFound = True
                Exit For
            End If
        Next

        If blnCoplanarsFound = True Then
            Dim mb As New CustomMessageBox(_locStringResource_Import.GetString("STR_COPLANARS_STYLE_2_AND_3"), MessageBoxButtons.OK)
            mb.ShowDialog()
        End If

    End Sub



    ''' <summary>
    ''' Selects the first grid row whose layer number equals intLayer and scrolls it to the top of
    ''' the view. Nothing at all happens unless some row is already selected. Spacer rows are
    ''' skipped because their column 0 holds "".
    ''' </summary>
    Public Sub HighlightLayerInStackGrid(intLayer As Integer)
        Dim intCount As Integer
        If (dgvStack.SelectedRows.Count > 0) Then
            ' The current selection is cleared first, so the matching cell becomes the only
            ' selection. If no row matches, the grid is left with nothing selected.
            dgvStack.SelectedRows(0).Selected = False

            For intCount = 0 To dgvStack.RowCount - 1
                ' Spacer rows hold "" here, so this test keeps CInt from being applied to an empty
                ' string.
                If dgvStack.Rows(intCount).Cells(0).Value.ToString <> "" Then
                    If CInt(dgvStack.Rows(intCount).Cells(0).Value) = intLayer Then
                        dgvStack.Rows(intCount).Cells(0).Selected = True
                        ' Scrolling sets the matched row as the first one shown, so the chosen
                        ' layer is visible even in a long stackup.
                        dgvStack.FirstDisplayedScrollingRowIndex = intCount
                        Exit For
                    End If
                End If
            Next

            ' The engine and the graphics surface both get their current layer from
            ' _intCurrentSelectedStackLayer, not from intLayer. This keeps the two in step with
            ' each other. Invalidate then redraws the surface with that layer.
            _CEngineRef.CurrentLayerOnView = _intCurrentSelectedStackLayer
            _graphicsSurface.CurrentLayerOnView = _intCurrentSelectedStackLayer

            _graphicsSurface.Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Handles the press of a mouse button over the structures grid. It chooses the context menu
    ''' and the selection, then highlights or unhighlights structures. A right click on a cell
    ''' selects the row under the cursor if it is not already selected. A click on a header shows
    ''' the header-only menu, and a click anywhere else clears the selection.
    ''' </summary>
    Private Sub dgvStructures_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvStructures.MouseDown
        Dim hti As DataGridView.HitTestInfo = dgvStructures.HitTest(e.X, e.Y)
        Dim intSelectedStructureID As Integer
        Dim intRow As Integer

        ' An ID of 0 means no structure. HighlightStructure ignores IDs of 0 or below.
        intSelectedStructureID = 0

        Select Case e.Button
            Case MouseButtons.Right

                If hti.Type = DataGridViewHitTestType.Cell Then
                    ' With no rows, the context menu is both disabled and detached, so a right
                    ' click on the empty grid shows nothing.
                    If dgvStructures.RowCount = 0 Then
                        ContextMenuStrip_Structures.Enabled = False
                        dgvStructures.ContextMenuStrip = Nothing
                        Exit Sub
                    Else
                        ContextMenuStrip_Structures.Enabled = True
                        dgvStructures.ContextMenuStrip = ContextMenuStrip_Structures

                        ' A right click on a row that is already selected keeps the current
                        ' selection and highlight. Only a newly selected row triggers
                        ' HighlightStructure.
                        If dgvStructures.Rows(hti.RowIndex).Selected = False Then
                            dgvStructures.ClearSelection()
                            dgvStructures.Rows(hti.RowIndex).Selected = True
                            intRow = dgvStructures.SelectedRows(0).Index
                            ' Only rows with a numeric column 0 are treated as structures. Column
                            ' 3 is then read as the structure ID, following the column order set
                            ' in Initialise_StructuresDataGrid.
                            If IsNumeric(dgvStructures.Rows(intRow).Cells(0).Value) = True Then
                                intSelectedStructureID = CInt(dgvStructures.Rows(intRow).Cells(3).Value)
                                HighlightStructure(intSelectedStructureID)
                            End If
                        End If
                    End If
                ElseIf hti.Type = DataGridViewHitTestType.ColumnHeader Then
                    dgvStructures.ContextMenuStrip = ContextMenuStrip_StructuresColumns_Header_Only

                Else
                    ' A right click outside cells and headers resets everything: no selection, no
                    ' highlighted structure, and no context menu.
                    dgvStructures.ClearSelection()
                    UnHighlightAllStructures()
                    ContextMenuStrip_Structures.Enabled = False
                    dgvStructures.ContextMenuStrip = Nothing

                End If

            Case MouseButtons.Left
                ' A left click on a structure row highlights that structure. The grid's own
                ' full-row selection handles selecting the row.
                If hti.Type = DataGridViewHitTestType.Cell Then
                    If dgvStructures.RowCount = 0 Then
                    Else
                        intRow = hti.RowIndex

                        If IsNumeric(dgvStructures.Rows(intRow).Cells(0).Value) = True Then
                            intSelectedStructureID = CInt(dgvStructures.Rows(intRow).Cells(3).Value)
                            HighlightStructure(intSelectedStructureID)
                        End If
                    End If 'dgvStructures.RowCount (=0)
                Else
                    ' A left click outside any cell, including on a header, clears the selection
                    ' and every highlight.
                    dgvStructures.ClearSelection()
                    UnHighlightAllStructures()
                End If 'hti.type
        End Select

    End Sub


    ''' <summary>
    ''' A left click in column 1, the generate checkbox, of a structure row turns that structure's
    ''' generate flag on or off. Clicks in other columns do nothing here.
    ''' </summary>
    Private Sub dgvStructures_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvStructures.MouseClick
        Dim hti As DataGridView.HitTestInfo
        Dim intSelectedStructureID As Integer
        Dim intRow As Integer

        intSelectedStructureID = 0

        Select Case e.Button
            Case MouseButtons.Left
                If dgvStructures.RowCount = 0 Then
                Else
                    intRow = 0
                    hti = dgvStructures.HitTest(e.X, e.Y)

                    ' The numeric test is made on the clicked row.
                    If hti.Type = DataGridViewHitTestType.Cell AndAlso IsNumeric(dgvStructures.Rows(hti.RowIndex).Cells(0).Value) = True Then

                        hti = dgvStructures.HitTest(e.X, e.Y)
                        If hti.Type = DataGridViewHitTestType.Cell Then
                            intRow = hti.RowIndex
                            Select Case hti.ColumnIndex
                                Case 1

                                    ' Column 3 holds the structure ID. This assignment relies on
                                    ' implicit conversion of the cell value to Integer.
                                    intSelectedStructureID = dgvStructures.Rows(intRow).Cells(3).Value

                                    ' CBool turns an empty cell value into False, so a never-set
                                    ' checkbox is treated as unchecked and the first click turns
                                    ' it on.
                                    If CBool(dgvStructures.Rows(intRow).Cells(1).Value) = False Then
                                        dgvStructures.Rows(intRow).Cells(1).Value = True
                                        ' The engine's flag is set before the cell's colour
                                        ' changes and before the checks run. That way the
                                        ' reference plane check and the regeneration below see the
                                        ' new state.
                                        SetStructureToBeGenerated(intSelectedStructureID, True)
                                        Dim style As DataGridViewCellStyle = New DataGridViewCellStyle
                                        style.Alignment = DataGridViewContentAlignment.MiddleLeft
                                        style.BackColor = Color.LimeGreen
                                        ' A new style object is used for each cell. Green marks a
                                        ' structure to be generated and red one left out,
                                        ' overriding the column's default green.
                                        dgvStructures.Rows(intRow).Cells(1).Style = style

                                        CheckAndReportForValidReferencePlanesForAllStructures_All_Other_Styles(False)


                                    ElseIf CBool(dgvStructures.Rows(intRow).Cells(1).Value) = True Then
                                        dgvStructures.Rows(intRow).Cells(1).Value = False
                                        SetStructureToBeGenerated(intSelectedStructureID, False)
                                        Dim style As DataGridViewCellStyle = New DataGridViewCellStyle
                                        style.Alignment = DataGridViewContentAlignment.MiddleLeft
                                        style.BackColor = Color.Red
                                        dgvStructures.Rows(intRow).Cells(1).Style = style

                                        CheckAndReportForValidReferencePlanesForAllStructures_All_Other_Styles(False)

                                    End If

                                    ' The steps after the toggle run in this order: redraw the
                                    ' surface, regenerate, refresh the structures grid, then
                                    ' validate structures and layers, so each step works on the
                                    ' state left by the one before.
                                    _graphicsSurface.Refresh()
                                    ReGenerate()
                                    RefreshStructuresGrid(0)

                                    ValidateStructuresAndLayers(False)

                                    ' The handler returns right after a toggle, so a click is
                                    ' never handled twice.
                                    Exit Sub
                            End Select


                        End If
                    End If
                End If  ' rowcount = 0 then
        End Select

    End Sub

    ''' <summary>
    ''' A double left click on a structure row opens the parameter editor for that row. The row
    ''' comes from the grid's current selection, not from a hit test. The MouseDown handler has
    ''' already selected the row under the cursor by the time this runs.
    ''' </summary>
    Private Sub dgvStructures_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgvStructures.MouseDoubleClick
        Dim intRow As Integer

        Select Case e.Button
            Case MouseButtons.Left
                If dgvStructures.RowCount = 0 Then
                ElseIf dgvStructures.SelectedRows.Count > 0 Then
                    intRow = dgvStructures.SelectedRows.Item(0).Index
                    If IsNumeric(dgvStructures.Rows(intRow).Cells(0).Value) = True Then

                        EditSelectedStructureParams()
                        Exit Sub

                    End If
                End If  ' rowcount = 0 then

        End Select

    End Sub

    ''' <summary>
    ''' All four arrow keys are swallowed, so the keyboard never moves the structures selection. The
    ''' selection then changes only through the mouse handlers, which also update the highlight in
    ''' the engine.
    ''' </summary>
    Private Sub dgvStructures_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvStructures.KeyDown

        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                e.SuppressKeyPress = True
            Case Keys.Down
                e.Handled = True
                e.SuppressKeyPress = True
            Case Keys.Left
                e.Handled = True
                e.SuppressKeyPress = True
            Case Keys.Right
                e.Handled = True
                e.SuppressKeyPress = True

        End Select


    End Sub

    ''' <summary>
    ''' Passes the generate flag for one structure ID straight to the engine. The caller updates the
    ''' grid cell itself.
    ''' </summary>
    Private Sub SetStructureToBeGenerated(intSelectedStructureID As Integer,
                                          a_blnGenerate As Boolean)

        _CEngineRef.StructureToBeGenerated(intSelectedStructureID, a_blnGenerate)

    End Sub

    ''' <summary>
    ''' Clears every highlight in the engine, then invalidates the surface so that the drawing shows
    ''' no highlight.
    ''' </summary>
    Private Sub UnHighlightAllStructures()
        _CEngineRef.UnHighlightAllStructures()
        _graphicsSurface.Invalidate()
    End Sub


    ''' <summary>
    ''' IDs of 0 or below are ignored, so a handler's default ID of 0 causes no engine call and no
    ''' redraw.
    ''' </summary>
    Private Sub HighlightStructure(intSelectedStructureID As Integer)

        If intSelectedStructureID <= 0 Then
        Else
            _CEngineRef.HighlightStructure(intSelectedStructureID)
            _graphicsSurface.Invalidate()

        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the structures grid's sixteen columns. Their order is fixed: hidden layer, generate
    ''' checkbox, ID, hidden second ID, image, name, target impedance, tolerance, W1, S1, G1, D1,
    ''' O1, signal layer, ref 1 and ref 2. The mouse handlers index cells 0, 1 and 3 by position, so
    ''' inserting or reordering columns changes what they read.
    ''' </summary>
    Private Sub Initialise_StructuresDataGrid()

        If _impedanceStructures.StructuresUsedList.Count = 0 Then
            dgvStructures.Columns.Clear()
            dgvStructures.Rows.Clear()
        End If

        ' The grid is unbound before columns and rows are cleared, so the manual rows added
        ' afterwards are not mixed with bound rows.
        dgvStructures.DataSource = Nothing

        dgvStructures.Columns.Clear()
        dgvStructures.Rows.Clear()

        dgvStructures.AllowUserToResizeColumns = True
        dgvStructures.AllowUserToResizeRows = False
        ' VirtualMode is switched off because cell values are stored in the rows themselves and
        ' not supplied on demand.
        dgvStructures.VirtualMode = False

        dgvStructures.Font = New Font("Arial", 9)

        ' Full-row selection makes SelectedRows(0) the row under the cursor. The MouseDown and
        ' MouseDoubleClick handlers read the row index from SelectedRows(0).
        dgvStructures.SelectionMode = DataGridViewSelectionMode.FullRowSelect

        dgvStructures.CellBorderStyle = DataGridViewCellBorderStyle.None
        dgvStructures.RowHeadersWidth = 4
        dgvStructures.RowHeadersVisible = False
        dgvStructures.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing '- forces the required size set above

        ' The green style is the checkbox column's default, so a new row shows as marked for
        ' generation until a click sets the cell's own red or green style.
        Dim styleGreen As DataGridViewCellStyle = New DataGridViewCellStyle
        Dim styleCentre As DataGridViewCellStyle = New DataGridViewCellStyle
        Dim styleNormal As DataGridViewCellStyle = New DataGridViewCellStyle
        styleGreen.Alignment = DataGridViewContentAlignment.MiddleLeft
        styleGreen.BackColor = Color.LimeGreen
        styleCentre.Alignment = DataGridViewContentAlignment.MiddleCenter
        styleNormal.Alignment = DataGridViewContentAlignment.MiddleLeft

        Dim columnLayer As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnGenerate As DataGridViewCheckBoxColumn = New DataGridViewCheckBoxColumn
        Dim columnID As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnGenerateNumber As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnStructureImage As DataGridViewImageColumn = New DataGridViewImageColumn
        Dim columnName As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnTargetImpedance As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnTargetTolerance As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnW1 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnS1 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnG1 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnD1 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnO1 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnSignalLayer As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnRefLayer1 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim columnRefLayer2 As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn

        columnLayer.HeaderText = _locStringResource.GetString("STR_LAYER")
        columnLayer.Name = "Layer"
        columnLayer.SortMode = DataGridViewColumnSortMode.NotSortable
        columnLayer.DefaultCellStyle = styleNormal
        columnLayer.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnLayer.Width = columnLayer.MinimumWidth        ' the narrowest allowed; .NET clamps 0 to it, Mono throws
        ' Column 0 is hidden but still tested with IsNumeric by the mouse handlers to pick out
        ' structure rows.
        columnLayer.Visible = False
        dgvStructures.Columns.Add(columnLayer)

        columnGenerate.HeaderText = ""
        columnGenerate.Name = "Generate Check"
        columnGenerate.SortMode = DataGridViewColumnSortMode.NotSortable
        columnGenerate.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnGenerate.ToolTipText = _locStringResource.GetString("STR_GENERATE_CHECK_TOOLTIP")
        columnGenerate.DefaultCellStyle = styleGreen
        dgvStructures.Columns.Add(columnGenerate)

        columnID.HeaderText = _locStringResource.GetString("STR_ID")
        columnID.Name = "ID"
        columnID.SortMode = DataGridViewColumnSortMode.NotSortable
        columnID.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnID.DefaultCellStyle = styleNormal
        dgvStructures.Columns.Add(columnID)

        ' This hidden column is column 3, from which the mouse handlers take the structure ID
        ' passed to the engine. It shares the name "ID" and its header with the visible ID column,
        ' so code using it must address it by index, not by name.
        columnGenerateNumber.HeaderText = _locStringResource.GetString("STR_ID")
        columnGenerateNumber.Name = "ID"
        columnGenerateNumber.SortMode = DataGridViewColumnSortMode.NotSortable
        columnGenerateNumber.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnGenerateNumber.DefaultCellStyle = styleNormal
        columnGenerateNumber.Visible = False
        dgvStructures.Columns.Add(columnGenerateNumber)

        columnStructureImage.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnStructureImage.ImageLayout = DataGridViewImageCellLayout.Normal
        columnStructureImage.Description = "Structure Image"
        columnStructureImage.HeaderText = ""
        columnStructureImage.Name = "Structure Image"
        columnStructureImage.DefaultCellStyle = styleCentre
        columnStructureImage.SortMode = DataGridViewColumnSortMode.NotSortable
        dgvStructures.Columns.Add(columnStructureImage)


        columnName.HeaderText = _locStringResource.GetString("STR_NAME")
        columnName.Name = "Name"
        columnName.SortMode = DataGridViewColumnSortMode.NotSortable
        columnName.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnName.DefaultCellStyle = styleNormal
        dgvStructures.Columns.Add(columnName)

        columnTargetImpedance.HeaderText = _locStringResource.GetString("STR_TARGETIMPEDANCE")
        columnTargetImpedance.Name = "Target_Impedance"
        columnTargetImpedance.SortMode = DataGridViewColumnSortMode.NotSortable
        columnTargetImpedance.DefaultCellStyle = styleNormal
        columnTargetImpedance.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        ' The visibility of each optional column comes from an application setting and is
        ' converted to Boolean when assigned. A user's column choices therefore survive every
        ' rebuild of the grid.
        columnTargetImpedance.Visible = _regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_TargetImp")
        dgvStructures.Columns.Add(columnTargetImpedance)

        columnTargetTolerance.HeaderText = _locStringResource.GetString("STR_TARGETTOLERANCE")
        columnTargetTolerance.Name = "Target_Tol"
        columnTargetTolerance.SortMode = DataGridViewColumnSortMode.NotSortable
        columnTargetTolerance.DefaultCellStyle = styleNormal
        columnTargetTolerance.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnTargetTolerance.Visible = _regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_TargetTol")
        dgvStructures.Columns.Add(columnTargetTolerance)

        columnW1.HeaderText = _locStringResource.GetString("STR_W1")
        columnW1.Name = "W1"
        columnW1.SortMode = DataGridViewColumnSortMode.NotSortable
        columnW1.DefaultCellStyle = styleNormal
        columnW1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnW1.Visible = _regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_W1")
        dgvStructures.Columns.Add(columnW1)

        columnS1.HeaderText = _locStringResource.GetString("STR_S1")
        columnS1.Name = "S1"
        columnS1.SortMode = DataGridViewColumnSortMode.NotSortable
        columnS1.DefaultCellStyle = styleNormal
        columnS1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnS1.Visible = _regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_S1")
        dgvStructures.Columns.Add(columnS1)

        columnG1.HeaderText = _locStringResource.GetString("STR_G1")
        columnG1.Name = "G1"
        columnG1.SortMode = DataGridViewColumnSortMode.NotSortable
        columnG1.DefaultCellStyle = styleNormal
        columnG1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnG1.Visible = _regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_G1")
        dgvStructures.Columns.Add(columnG1)


        columnD1.HeaderText = _locStringResource.GetString("STR_D1")
        columnD1.Name = "D1"
        columnD1.SortMode = DataGridViewColumnSortMode.NotSortable
        columnD1.DefaultCellStyle = styleNormal
        columnD1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnD1.Visible = _regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_D1")
        dgvStructures.Columns.Add(columnD1)

        columnO1.HeaderText = _locStringResource.GetString("STR_O1")
        columnO1.Name = "O1"
        columnO1.SortMode = DataGridViewColumnSortMode.NotSortable
        columnO1.DefaultCellStyle = styleNormal
        columnO1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnO1.Visible = _regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_O1")
        dgvStructures.Columns.Add(columnO1)


        columnSignalLayer.HeaderText = _locStringResource.GetString("STR_SIGNAL")
        columnSignalLayer.Name = "Signal"
        columnSignalLayer.SortMode = DataGridViewColumnSortMode.NotSortable
        columnSignalLayer.DefaultCellStyle = styleNormal
        columnSignalLayer.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnSignalLayer.Visible = _regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_SignalLayer")
        dgvStructures.Columns.Add(columnSignalLayer)


        columnRefLayer1.HeaderText = _locStringResource.GetString("STR_REF1")
        columnRefLayer1.Name = "Ref1"
        columnRefLayer1.SortMode = DataGridViewColumnSortMode.NotSortable
        columnRefLayer1.DefaultCellStyle = styleNormal
        columnRefLayer1.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnRefLayer1.Visible = _regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_RefLayer1")
        dgvStructures.Columns.Add(columnRefLayer1)


        columnRefLayer2.HeaderText = _locStringResource.GetString("STR_REF2")
        columnRefLayer2.Name = "Ref2"
        columnRefLayer2.SortMode = DataGridViewColumnSortMode.NotSortable
        columnRefLayer2.DefaultCellStyle = styleNormal
        columnRefLayer2.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        columnRefLayer2.Visible = _regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_RefLayer2")
        dgvStructures.Columns.Add(columnRefLayer2)


    End Sub

End Class
