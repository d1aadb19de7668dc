' Lets the user view and toggle the polarity of each plane layer held by a CCouponEngine. The
' caller passes the engine in through SetCouponEngineRef, which rebuilds the engine's
' PlaneLayerPolarityList. That call must come before the form loads, since the load and click
' handlers all read that list. On load and after every change, the grid's columns are rebuilt and
' its rows refilled from the list, so the grid is only a view and the list holds the state. A
' row's button flips that layer between POSITIVE and NEGATIVE, and the two bulk buttons set every
' listed layer at once.
Imports CouponEngine

Public Class frmEditPlanePolarity

    '----------------------------
    ' Private Vars
    '----------------------------
    Private _couponEngineRef As CouponEngine.CCouponEngine

    ' link to the local language resource dll
    Dim _myResources As Reflection.Assembly = Reflection.Assembly.Load("LocalizationResource")
    ''' <summary>
    ''' Supplies the localized column headers and tooltip from the MainFormStrings resource. The
    ''' assembly load runs as the form is constructed, so a missing LocalizationResource assembly
    ''' makes construction fail.
    ''' </summary>
    Dim _locStringResource As Resources.ResourceManager = New Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    ''' <summary>
    ''' The engine is held, not copied, so polarity changes made here land directly in the caller's
    ''' engine.
    ''' </summary>
    Public Sub SetCouponEngineRef(ByRef CE As CouponEngine.CCouponEngine)
        _couponEngineRef = CE
        ' always create list before its needed in case new planes were added
        _couponEngineRef.BuildPlaneLayerPolarityList()
    End Sub

    '-----------------------------------------------------------------
    Private Sub InitialiseDataGrid()

        ' is there anything to edit
        If _couponEngineRef.PlaneList.Count = 0 Then

            dgvPlanePolarity.Columns.Clear()
            dgvPlanePolarity.Rows.Clear()

        End If

        ' Clear all rows
        dgvPlanePolarity.DataSource = Nothing
        ' Runs whether or not there are planes, so each call leaves exactly the three columns
        ' added below: index 0 layer, index 1 polarity text, index 2 the toggle button.
        dgvPlanePolarity.Columns.Clear()
        dgvPlanePolarity.Rows.Clear()

        dgvPlanePolarity.AllowUserToResizeColumns = True
        dgvPlanePolarity.AllowUserToResizeRows = False
        dgvPlanePolarity.VirtualMode = False
        dgvPlanePolarity.Font = New Font("Arial", 7)
        ' Making selection colours equal to the normal colours means a selected cell still shows
        ' its green or red button colour.
        dgvPlanePolarity.DefaultCellStyle.SelectionBackColor = dgvPlanePolarity.DefaultCellStyle.BackColor
        dgvPlanePolarity.DefaultCellStyle.SelectionForeColor = dgvPlanePolarity.DefaultCellStyle.ForeColor

        dgvPlanePolarity.RowHeadersWidth = 20

        Dim DataGridTextStyle As New DataGridViewCellStyle()
        Dim DataGridHeaderCenterTextStyle As New DataGridViewCellStyle()

        DataGridHeaderCenterTextStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridTextStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' Green marks a positive layer's button. Load_Data_In_Grid overrides it with red for
        ' negative layers.
        DataGridTextStyle.BackColor = Color.LimeGreen

        Dim LayerNumberColumn As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim LayerPolarityColumn As DataGridViewTextBoxColumn = New DataGridViewTextBoxColumn
        Dim GenerateChecks As New DataGridViewButtonColumn()

        LayerNumberColumn.HeaderText = _locStringResource.GetString("STR_LAYER")
        LayerNumberColumn.Name = "Layer"
        LayerNumberColumn.SortMode = DataGridViewColumnSortMode.NotSortable
        LayerNumberColumn.DefaultCellStyle = DataGridHeaderCenterTextStyle
        LayerNumberColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        ' With AllCells auto-sizing, this width is replaced by the width the content needs.
        LayerNumberColumn.Width = 10
        dgvPlanePolarity.Columns.Add(LayerNumberColumn)

        LayerPolarityColumn.HeaderText = _locStringResource.GetString("STR_LAYER_POLARITY")
        LayerPolarityColumn.Name = "Layer Polarity"
        LayerPolarityColumn.SortMode = DataGridViewColumnSortMode.NotSortable
        LayerPolarityColumn.DefaultCellStyle = DataGridHeaderCenterTextStyle
        LayerPolarityColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        LayerPolarityColumn.Width = 70
        dgvPlanePolarity.Columns.Add(LayerPolarityColumn)

        GenerateChecks.HeaderText = "" : GenerateChecks.Name = "Generate Check"
        GenerateChecks.SortMode = DataGridViewColumnSortMode.NotSortable
        GenerateChecks.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        GenerateChecks.ToolTipText = _locStringResource.GetString("STR_GENERATE_CHECK_TOOLTIP")
        GenerateChecks.DefaultCellStyle = DataGridTextStyle
        GenerateChecks.Width = 50
        dgvPlanePolarity.Columns.Add(GenerateChecks)

    End Sub

    '-----------------------------------------------------------------
    Private Sub Load_Data_In_Grid()

        InitialiseDataGrid()   ' always initialize the data grid before loading data

        ' Cycle through all plane layers and add them to the grid. 
        Dim tempRow As New DataGridViewRow() ' this is the temp work row

        ' Visits indices 0 through UBound minus one. For example, UBound 4 produces rows for
        ' indices 0 to 3.
        For i As Integer = 0 To (UBound(_couponEngineRef.PlaneLayerPolarityList) - 1) Step 1
            tempRow = New DataGridViewRow()
            tempRow.CreateCells(dgvPlanePolarity)

            With tempRow
                .Cells(0).Value = _couponEngineRef.PlaneLayerPolarityList(i).LayerNumber
                ' The enum's ToString gives the member name, such as NEGATIVE, as the displayed
                ' text.
                .Cells(1).Value = _couponEngineRef.PlaneLayerPolarityList(i).Polarity.ToString

                ' Only NEGATIVE rows get their own style. All others keep the column's green
                ' default.
                If _couponEngineRef.PlaneLayerPolarityList(i).Polarity = MConstants_MISC.ePOLARITY.NEGATIVE Then
                    ' set red background
                    Dim negativeStyle = New DataGridViewCellStyle()
                    negativeStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                    negativeStyle.BackColor = Color.Red

                    .Cells(2).Style = negativeStyle
                End If

                .Height = 24
            End With

            dgvPlanePolarity.Rows.Add(tempRow)
        Next

    End Sub

    Private Sub frmEditPlanePolarity_Load(sender As Object, e As EventArgs) Handles Me.Load

        InitialiseDataGrid()

        Load_Data_In_Grid()

    End Sub

    Private Sub dgvPlanePolarity_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvPlanePolarity.CellContentClick

        ' user clicked to switch polarity 
        If e.ColumnIndex = 2 Then
            For i As Integer = 0 To (UBound(_couponEngineRef.PlaneLayerPolarityList) - 1) Step 1
                ' The layer is found by the number shown in the current row's first cell, not by
                ' e.RowIndex.
                If _couponEngineRef.PlaneLayerPolarityList(i).LayerNumber = CInt(dgvPlanePolarity.CurrentRow.Cells(0).Value) Then

                    ' switch polarity from negative to positive
                    If _couponEngineRef.PlaneLayerPolarityList(i).Polarity = MConstants_MISC.ePOLARITY.NEGATIVE Then
                        ' Values other than NEGATIVE and POSITIVE are left as they are.
                        _couponEngineRef.PlaneLayerPolarityList(i).Polarity = MConstants_MISC.ePOLARITY.POSITIVE
                    ElseIf _couponEngineRef.PlaneLayerPolarityList(i).Polarity = MConstants_MISC.ePOLARITY.POSITIVE Then
                        ' user is going from positive to negative
                        _couponEngineRef.PlaneLayerPolarityList(i).Polarity = MConstants_MISC.ePOLARITY.NEGATIVE
                    End If
                    ' Stops at the first matching layer number, so if a number is listed twice
                    ' only its first entry is toggled.
                    Exit For
                End If
            Next
        End If
        ' Rebuilds the whole grid after a content click in any column, so the text and button
        ' colour reflect the new polarity.
        Load_Data_In_Grid()

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Close()
    End Sub


    Private Sub btn_All_Pos_Click(sender As Object, e As EventArgs) Handles btn_All_Pos.Click

        ' Uses the same index range as the grid, so every layer that is shown is set to POSITIVE.
        For i As Integer = 0 To (UBound(_couponEngineRef.PlaneLayerPolarityList) - 1) Step 1
            _couponEngineRef.PlaneLayerPolarityList(i).Polarity = MConstants_MISC.ePOLARITY.POSITIVE
        Next

        Load_Data_In_Grid()

    End Sub

    Private Sub btn_All_Neg_Click(sender As Object, e As EventArgs) Handles btn_All_Neg.Click

        ' Same range as btn_All_Pos, setting every shown layer to NEGATIVE before the redraw.
        For i As Integer = 0 To (UBound(_couponEngineRef.PlaneLayerPolarityList) - 1) Step 1
            _couponEngineRef.PlaneLayerPolarityList(i).Polarity = MConstants_MISC.ePOLARITY.NEGATIVE
        Next

        Load_Data_In_Grid()

    End Sub
End Class
