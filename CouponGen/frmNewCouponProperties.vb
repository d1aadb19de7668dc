' Lets the user set up a new coupon's layer stack: a layer count, then for each layer a type of
' signal, plane or mixed, with a processing mode for mixed layers and optional top-to-bottom
' symmetry. The per-layer settings live in _arrLayerType. Every change rewrites that array, hands
' it to the shared CStackup through ProduceLayerData, then asks frmMain to reload and highlight
' its stack grid, so the main form follows the dialog live. Choosing a layer number replays that
' layer's stored type into the radio buttons under the _blnShowingLayer flag, so the replay does
' not mirror onto the opposite layer. Cancel resets the engine, the stackup and the grid, while OK
' only warns about mixed layers before closing.
Option Explicit On

Imports StackLayerData
Imports CouponEngine

Public Class frmNewCouponProperties

    Private _stackupObjRef As StackLayerData.CStackup
    Private _frmMainRef As frmMain
    Private _couponEngine As CCouponEngine
    ''' <summary>
    ''' Set by the Show overload and cleared in FormClosing. Show is hidden by signature rather than
    ''' overridden, so a call made through a plain Form reference runs the base Show and leaves this
    ''' False.
    ''' </summary>
    Private _blnIsOpen As Boolean
    Private _intLayerCount As Integer
    ''' <summary>
    ''' Holds one entry per layer, with index i holding layer i+1. It is rebuilt from scratch
    ''' whenever the layer count changes, so earlier per-layer choices are discarded.
    ''' </summary>
    Private _arrLayerType() As CStackup.structLayerType
    Private _blnSymmetry As Boolean = False
    Private _blnShowingLayer As Boolean = False
    ''' <summary>
    ''' Pixel heights the form animates between; the expanded height leaves room for the
    ''' mixed-processing group box.
    ''' </summary>
    Private _intFormContractedHeight As Integer = 274
    Private _intFormExpandedHeight As Integer = 376
    Private _materialBitmaps As New CMaterialBitmaps
    ''' <summary>
    ''' Loaded when the form is constructed, so construction fails if this assembly cannot be
    ''' loaded.
    ''' </summary>
    Private _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    Private _locStringResource As New System.Resources.ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return _blnIsOpen
        End Get
    End Property

    Public Sub New(ByRef frmMainForm As frmMain, ByRef a_CouponEngine As CCouponEngine, ByRef a_stackupObjRef As  _
     CStackup)

        _frmMainRef = frmMainForm

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _couponEngine = a_CouponEngine
        _stackupObjRef = a_stackupObjRef

    End Sub

    Private Sub cboLayerCount_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As _
     System.EventArgs) Handles cboLayerCount.SelectedIndexChanged

        SetNumberOfLayers()
        ' The array must be rebuilt before the stackup is regenerated from it and the main grid is
        ' reloaded from the stackup.
        _stackupObjRef.ProduceLayerData(_intLayerCount, _arrLayerType) ' populating the heirarchic layer array with reference data
        _frmMainRef.LoadStackInDataGrid()

    End Sub

    Public Overloads Sub Show()
        _blnIsOpen = True
        MyBase.Show()
    End Sub

    ''' <summary>
    ''' The array grows with ReDim Preserve after each layer is filled, so it ends one entry longer
    ''' than the layer count. For 4 layers, indices 0 to 3 become layers 1 to 4 as plain signal
    ''' layers, and index 4 keeps default values.
    ''' </summary>
    Private Sub SetNumberOfLayers()
        _intLayerCount = cboLayerCount.SelectedItem
        ReDim _arrLayerType(0)
        Dim i As Integer

        For i = 0 To _intLayerCount - 1
            _arrLayerType(UBound(_arrLayerType)).LayerNumber = (i + 1)
            _arrLayerType(UBound(_arrLayerType)).LayerType = CConstants.eLAYERTYPE.SIGNAL
            _arrLayerType(UBound(_arrLayerType)).MixedMode = CConstants.eMixedLayerProcessing.NotMixedLayer
            ReDim Preserve _arrLayerType(UBound(_arrLayerType) + 1)
        Next i

        ' Selecting index 0 fires cboLayerType_Number_SelectedIndexChanged, which shows layer 1's
        ' type and highlights it in the grid. This happens before the calling handler regenerates
        ' the stackup for the new count.
        PopulateLayerTypeSelectionList(_intLayerCount)
        cboLayerType_Number.SelectedIndex = 0

    End Sub

    Private Sub PopulateLayerTypeSelectionList(ByVal pintTotalNumberOfLayers As Integer)

        Dim i As Integer
        cboLayerType_Number.Text = ""
        cboLayerType_Number.Items.Clear()

        For i = 1 To pintTotalNumberOfLayers
            cboLayerType_Number.Items.Add(i)
        Next

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' Nothing is committed here because each radio-button change has already pushed the layers
        ' to the stackup and grid; OK only adds the mixed-layer warning.
        CheckForMixedLayers()

        Me.Close()
    End Sub

    Private Sub CheckForMixedLayers()
        'check to see whether there are any cells assigned as mixed layers.
        'If there are, the user needs to be warned that, although the backing data may be set in a single way, the 
        'Layer must be populated with cell that are either Plane, Metric Signal, Imperial Signal.
        'If the user populates the cell incorrectly, the results may be unexpected.

        Dim blnHasMixedLayer As Boolean = False

        For Each structLayer As CStackup.structLayerType In _arrLayerType
            If structLayer.LayerType = CConstants.eLAYERTYPE.MIXED Then
                blnHasMixedLayer = True
                Exit For
            End If
        Next

        If blnHasMixedLayer Then

            Dim frmMixedLayer As New frmMixedLayersMessage

            frmMixedLayer.ShowInTaskbar = True
            frmMixedLayer.StartPosition = FormStartPosition.CenterParent
            frmMixedLayer.ShowDialog()
            frmMixedLayer.Dispose()

        End If

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
     btnCancel.Click

        ' Discards the stack that the radio handlers already pushed live by resetting the engine,
        ' the stackup and the main grid before closing.
        _couponEngine.InitialiseAll()
        _stackupObjRef.InitialiseAll()
        _frmMainRef.Initialise_StackDataGrid()

        Me.Close()
    End Sub

    Private Sub frmNewCouponProperties_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
     Handles MyBase.FormClosing

        _blnIsOpen = False
    End Sub

    Private Sub frmNewCouponProperties_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
         Handles Me.KeyPress

    End Sub

    Private Sub frmNewCouponProperties_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles MyBase.Load

        picLayerType.BackColor = System.Drawing.SystemColors.Control

        ' This fires cboLayerCount_SelectedIndexChanged, which builds the default all-signal
        ' stack and loads it into the main grid before the user picks anything.
        cboLayerCount.SelectedIndex = 0

    End Sub

    Private Sub cboLayerType_Number_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As _
     System.EventArgs) Handles cboLayerType_Number.SelectedIndexChanged

        Dim i As Integer = cboLayerType_Number.SelectedIndex

        Dim struc As CStackup.structLayerType = _arrLayerType(i)
        ' While this flag is set, the Signal and Plane handlers skip mirroring to the opposite
        ' layer and the Mixed handler skips SetMixedLayer, so displaying a stored type does not
        ' change another layer. Finally clears the flag even if setting a control throws.
        _blnShowingLayer = True
        Try
            ' A layer type with no matching case leaves the radio buttons and picture as they
            ' were.
            Select Case struc.LayerType
                Case CConstants.eLAYERTYPE.SIGNAL
                    RadioButton_Signal.Checked = True
                    picLayerType.Image = _materialBitmaps.CopperSignal
                Case CConstants.eLAYERTYPE.PLANE
                    RadioButton_Plane.Checked = True
                    picLayerType.Image = _materialBitmaps.CopperPlane
                Case CConstants.eLAYERTYPE.MIXED
                    RadioButton_Mixed.Checked = True
                    picLayerType.Image = _materialBitmaps.CopperMixed
            End Select
        Finally
            _blnShowingLayer = False
        End Try

        _frmMainRef.HighlightLayerInStackGrid(struc.LayerNumber)

    End Sub

    Private Sub RadioButton_Signal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles RadioButton_Signal.CheckedChanged

        If RadioButton_Signal.Checked Then

            Dim intSelectedIndex As Integer = cboLayerType_Number.SelectedIndex

            ' Computed even when symmetry is off. See
            ' FindOpppositeLayerInSymmetryMode_Via_LayerIndex for the mirror arithmetic.
            Dim intOppositeLayerIndex As Integer = _
                FindOpppositeLayerInSymmetryMode_Via_LayerIndex(intSelectedIndex)

            ' Choosing signal clears any mixed processing mode on the layer, and on its mirror
            ' when symmetry applies.
            _arrLayerType(intSelectedIndex).LayerType = CConstants.eLAYERTYPE.SIGNAL
            _arrLayerType(intSelectedIndex).MixedMode = CConstants.eMixedLayerProcessing.NotMixedLayer

            If chkSymmetry.Checked AndAlso Not _blnShowingLayer Then
                _arrLayerType(intOppositeLayerIndex).LayerType = CConstants.eLAYERTYPE.SIGNAL
                _arrLayerType(intOppositeLayerIndex).MixedMode = CConstants.eMixedLayerProcessing.NotMixedLayer
            End If

            picLayerType.Image = _materialBitmaps.CopperSignal

            ' Every change regenerates the whole stackup from the array, reloads the grid and then
            ' re-highlights the edited layer.
            _stackupObjRef.ProduceLayerData(_intLayerCount, _arrLayerType)

            _frmMainRef.LoadStackInDataGrid()

            _frmMainRef.HighlightLayerInStackGrid(_arrLayerType(intSelectedIndex).LayerNumber)

            ' Leaving mixed hides the processing group and animates the form back to its short
            ' height.
            ContractForm_HideMixedMode()

        End If
    End Sub

    Private Sub RadioButton_Plane_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
      Handles RadioButton_Plane.CheckedChanged

        If RadioButton_Plane.Checked Then

            Dim intSelectedIndex As Integer = cboLayerType_Number.SelectedIndex

            Dim intOppositeLayerIndex As Integer = _
                FindOpppositeLayerInSymmetryMode_Via_LayerIndex(intSelectedIndex)

            ' Follows the same flow as the Signal handler, storing plane instead.
            _arrLayerType(intSelectedIndex).LayerType = CConstants.eLAYERTYPE.PLANE
            _arrLayerType(intSelectedIndex).MixedMode = CConstants.eMixedLayerProcessing.NotMixedLayer

            If chkSymmetry.Checked AndAlso Not _blnShowingLayer Then
                _arrLayerType(intOppositeLayerIndex).LayerType = CConstants.eLAYERTYPE.PLANE
                _arrLayerType(intOppositeLayerIndex).MixedMode = CConstants.eMixedLayerProcessing.NotMixedLayer
            End If

            picLayerType.Image = _materialBitmaps.CopperPlane

            _stackupObjRef.ProduceLayerData(_intLayerCount, _arrLayerType)

            _frmMainRef.LoadStackInDataGrid()

            _frmMainRef.HighlightLayerInStackGrid(_arrLayerType(intSelectedIndex).LayerNumber)

            ContractForm_HideMixedMode()

        End If

    End Sub

    Private Sub RadioButton_Mixed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles RadioButton_Mixed.CheckedChanged

        ' Runs whenever this button's state changes, both when it is checked and when it is
        ' unchecked, because it comes before the Checked test.
        ExpandForm_ShowMixedMode()

        ' The flag test keeps a layer display from rewriting the array through SetMixedLayer.
        If RadioButton_Mixed.Checked AndAlso Not _blnShowingLayer Then
            SetMixedLayer()
        End If

    End Sub
    Private Sub RadioButton_ProcessMixedAsSignal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles RadioButton_ProcessMixedAsSignal.CheckedChanged

        If RadioButton_ProcessMixedAsSignal.Checked Then
            ' Choosing a processing mode re-applies the mixed type, with that mode, to the
            ' selected layer and to its mirror when symmetry is checked.
            SetMixedLayer()
        End If

    End Sub

    Private Sub RadioButton_ProcessMixedAsPlane_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
         Handles RadioButton_ProcessMixedAsPlane.CheckedChanged

        If RadioButton_ProcessMixedAsPlane.Checked Then
            SetMixedLayer()
        End If

    End Sub

    Private Sub SetMixedLayer()

        Dim intSelectedIndex As Integer = cboLayerType_Number.SelectedIndex

        ' For index -1 this returns the layer count, which is out of range. The -1 test below
        ' guards every write, so that value is never used as an index.
        Dim intOppositeLayerIndex As Integer = _
                FindOpppositeLayerInSymmetryMode_Via_LayerIndex(intSelectedIndex)

        If intSelectedIndex <> -1 Then

            _arrLayerType(intSelectedIndex).LayerType = CConstants.eLAYERTYPE.MIXED

            If chkSymmetry.Checked Then
                _arrLayerType(intOppositeLayerIndex).LayerType = CConstants.eLAYERTYPE.MIXED
            End If

            ' If neither processing button is checked, the layer becomes mixed but keeps its
            ' previous MixedMode. For a layer that was signal or plane, that mode is
            ' NotMixedLayer.
            If RadioButton_ProcessMixedAsSignal.Checked Then
                _arrLayerType(intSelectedIndex).MixedMode = CConstants.eMixedLayerProcessing.ProcessAsSignal

                If chkSymmetry.Checked Then
                    _arrLayerType(intOppositeLayerIndex).MixedMode = CConstants.eMixedLayerProcessing.ProcessAsSignal
                End If

            ElseIf RadioButton_ProcessMixedAsPlane.Checked Then

                _arrLayerType(intSelectedIndex).MixedMode = CConstants.eMixedLayerProcessing.ProcessAsPlane

                If chkSymmetry.Checked Then
                    _arrLayerType(intOppositeLayerIndex).MixedMode = CConstants.eMixedLayerProcessing.ProcessAsPlane
                End If

            End If

            picLayerType.Image = _materialBitmaps.CopperMixed

            _stackupObjRef.ProduceLayerData(_intLayerCount, _arrLayerType)

            _frmMainRef.LoadStackInDataGrid()

            _frmMainRef.HighlightLayerInStackGrid(_arrLayerType(intSelectedIndex).LayerNumber)

        End If
    End Sub

    Private Sub chkSymmetry_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
     Handles chkSymmetry.CheckedChanged

        If chkSymmetry.Checked Then
            _blnSymmetry = True
        Else
            _blnSymmetry = False
        End If
    End Sub

    ''' <summary>
    ''' Both branches reduce to count - 1 - index, so the half test only chooses between identical
    ''' formulas. With 6 layers, lastLower = 2: index 1 gives 5 - 1 = 4, and index 4 gives 0 + (5 -
    ''' 4) = 1. With 5 layers, CInt(2.5) rounds to 2, so lastLower = 1 and the middle index 2 maps
    ''' to itself.
    ''' </summary>
    Private Function FindOpppositeLayerInSymmetryMode_Via_LayerIndex(ByVal intSelectedIndex As Integer) As Integer

        Dim intFirstLowerHalf As Integer = 0
        Dim intLastLowerHalf As Integer = CInt(_intLayerCount / 2) - 1
        Dim intFirstUpperHalf As Integer = _intLayerCount - 1
        Dim blnIsLowerHalf As Boolean = False
        Dim intFoundID As Integer = -1

        If intSelectedIndex <= intLastLowerHalf Then 'layer is in lower half of layers
            blnIsLowerHalf = True
        ElseIf intSelectedIndex > intLastLowerHalf Then 'layer is in upper half of layers
            blnIsLowerHalf = False
        End If

        If blnIsLowerHalf Then 'differences are: from zero to first, same as. From last to last down to.
            'To find the corresponding id on the opposite side, first find the diff between the selected ID and the lower end (index zero)
            Dim intDiff As Integer = intSelectedIndex - intFirstLowerHalf
            'The number that has been determined will have to be subtracted from the ID at the top of the other list
            intFoundID = intFirstUpperHalf - intDiff
        ElseIf Not blnIsLowerHalf Then
            Dim intDiff As Integer = intFirstUpperHalf - intSelectedIndex
            intFoundID = intFirstLowerHalf + intDiff
        End If

        Return intFoundID
    End Function

    ''' <summary>
    ''' Computes the same mirror by layer number, giving count + 1 - number. With 6 layers, layer 2
    ''' gives 6 - 1 = 5, and layer 5 gives 1 + (6 - 5) = 2.
    ''' </summary>
    Private Function FindOpppositeLayerInSymmetryMode_Via_LayerNo(ByVal intSelectedLayerNo As Integer) As Integer

        Dim intFirstLowerHalf As Integer = 1
        Dim intLastLowerHalf As Integer = CInt(_intLayerCount / 2)
        Dim intFirstUpperHalf As Integer = _intLayerCount
        Dim blnIsLowerHalf As Boolean = False
        Dim intFoundID As Integer = 0

        If intSelectedLayerNo <= intLastLowerHalf Then 'layer is in lower half of layers
            blnIsLowerHalf = True
        ElseIf intSelectedLayerNo > intLastLowerHalf Then 'layer is in upper half of layers
            blnIsLowerHalf = False
        End If

        If blnIsLowerHalf Then 'differences are: from zero to first, same as. From last to last down to.
            'To find the corresponding id on the opposite side, first find the diff between the selected ID and the lower end (layer one)
            Dim intDiff As Integer = intSelectedLayerNo - intFirstLowerHalf
            'The number that has been determined will have to be subtracted from the ID at the top of the other list
            intFoundID = intFirstUpperHalf - intDiff
        ElseIf Not blnIsLowerHalf Then
            Dim intDiff As Integer = intFirstUpperHalf - intSelectedLayerNo
            intFoundID = intFirstLowerHalf + intDiff
        End If

        Return intFoundID
    End Function

    Private Sub ExpandForm_ShowMixedMode()
        GroupBox_MixedLayerProcessing.Visible = True
        animatedResize_Height_Only(_intFormExpandedHeight)
    End Sub

    Private Sub ContractForm_HideMixedMode()
        GroupBox_MixedLayerProcessing.Visible = False
        animatedResize_Height_Only(_intFormContractedHeight)
    End Sub

    ''' <summary>
    ''' The step shrinks as the form nears the target: 40 when more than 300 pixels away, then 30,
    ''' 20 and 10, and 5 at 75 or less. The distance is measured from the height already applied,
    ''' which lags the counter by one step. Growing from 274 to 376 applies 274, 294 and 314 (the
    ''' first two steps chosen at distance 102), then 324 after a 10-pixel step chosen at distance
    ''' 82, then 5-pixel steps.
    ''' </summary>
    Private Sub animatedResize_Height_Only(ByVal pintTargetHeight As Integer)

        Dim intIncrement As Integer = 10 'inital value

        If (Me.Height <= (pintTargetHeight)) Then  'does the form start below (grow) or above (shrink) the target height
            Dim intHeight As Integer = Me.Height
            ' The loop stops with the counter at or past the target, and that counter value is
            ' never applied; the exact target is set after the loop.
            Do While intHeight < pintTargetHeight
                ' adjust incremental speed
                If FormHeightDiff(pintTargetHeight) > 300 Then
                    intIncrement = 40
                ElseIf FormHeightDiff(pintTargetHeight) > 200 And FormHeightDiff(pintTargetHeight) <= 300 Then
                    intIncrement = 30
                ElseIf FormHeightDiff(pintTargetHeight) > 100 And FormHeightDiff(pintTargetHeight) <= 200 Then
                    intIncrement = 20
                ElseIf FormHeightDiff(pintTargetHeight) > 75 And FormHeightDiff(pintTargetHeight) <= 100 Then
                    intIncrement = 10
                ElseIf FormHeightDiff(pintTargetHeight) <= 75 Then
                    intIncrement = 5
                End If

                ' set the height to whatever the current counter is
                Me.Height = intHeight
                ' DoEvents lets the form repaint between steps. It also processes any other queued
                ' input while the animation runs.
                intHeight += intIncrement

                ' refresh the display
                System.Windows.Forms.Application.DoEvents()
            Loop

            ' clean up and set the height to the fully
            ' expanded state
            Me.Height = pintTargetHeight

        ElseIf (Me.Height >= (pintTargetHeight)) Then
            ' Shrinking mirrors the growing branch, with the counter moving down. Equal heights
            ' take the first branch, whose loop does not run.
            Dim i As Integer = Me.Height
            Do While i > pintTargetHeight
                ' adjust incremental speed
                If FormHeightDiff(pintTargetHeight) > 300 Then
                    intIncrement = 40
                ElseIf FormHeightDiff(pintTargetHeight) > 200 And FormHeightDiff(pintTargetHeight) <= 300 Then
                    intIncrement = 30
                ElseIf FormHeightDiff(pintTargetHeight) > 100 And FormHeightDiff(pintTargetHeight) <= 200 Then
                    intIncrement = 20
                ElseIf FormHeightDiff(pintTargetHeight) > 75 And FormHeightDiff(pintTargetHeight) <= 100 Then
                    intIncrement = 10
                ElseIf FormHeightDiff(pintTargetHeight) <= 75 Then
                    intIncrement = 5
                End If

                ' set the height to whatever the current counter is
                Me.Height = i
                i -= intIncrement
                ' refresh the display
                System.Windows.Forms.Application.DoEvents()
            Loop

            ' clean up and set the height to the
            ' shrunk state
            Me.Height = pintTargetHeight
        End If
        ' Invalidate requests a full repaint at the final size.
        Me.Invalidate()

    End Sub

    Private Function FormHeightDiff(ByVal pintTargetHeight As Integer) As Integer
        ' Using the absolute distance lets the growing and shrinking branches share the same step
        ' table.
        Return Math.Abs(Me.Height - pintTargetHeight)
    End Function

End Class
