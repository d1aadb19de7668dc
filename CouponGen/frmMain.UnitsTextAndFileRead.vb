Imports Metrics

Partial Public Class frmMain
    Inherits Form

    ''' <summary>
    ''' Converts the engine properties, both structure collections and, while shown, the ruler from
    ''' the unit at _intPREVIOUSSelectedUnitIndex to the one now selected. Combo box indexes 0 to 4
    ''' map to mil, mm, um, inch and cm; any other index skips the engine and structure conversions.
    ''' </summary>
    Private Sub UnitsSelector_SetUnits_And_ConvertValues()
        _intSelectedUnitIndex = ToolStripComboBox_Units.SelectedIndex
        Select Case _intSelectedUnitIndex
            Case 0
                _CEngineRef.Units = CUnits.eUNITS.MILS
                _CEngineRef.ConvertPropertyUnits(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
                _impedanceStructures.ConvertUnits_MasterCollectionStructures(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
                _impedanceStructures.ConvertUnits_UserSelectedStructures(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
            Case 1
                _CEngineRef.Units = CUnits.eUNITS.MM
                _CEngineRef.ConvertPropertyUnits(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
                _impedanceStructures.ConvertUnits_MasterCollectionStructures(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
                _impedanceStructures.ConvertUnits_UserSelectedStructures(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
            Case 2
                _CEngineRef.Units = CUnits.eUNITS.MICRONS
                _CEngineRef.ConvertPropertyUnits(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
                _impedanceStructures.ConvertUnits_MasterCollectionStructures(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
                _impedanceStructures.ConvertUnits_UserSelectedStructures(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
            Case 3
                _CEngineRef.Units = CUnits.eUNITS.INCH
                _CEngineRef.ConvertPropertyUnits(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
                _impedanceStructures.ConvertUnits_MasterCollectionStructures(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
                _impedanceStructures.ConvertUnits_UserSelectedStructures(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
            Case 4
                _CEngineRef.Units = CUnits.eUNITS.CENTIMETRES
                _CEngineRef.ConvertPropertyUnits(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
                _impedanceStructures.ConvertUnits_MasterCollectionStructures(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
                _impedanceStructures.ConvertUnits_UserSelectedStructures(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
        End Select

        '' update the units used on the page
        _graphicsSurface.SetPageUnitFromCurrentUnit()

        ' Ruler values are converted only while the ruler is shown.
        If _graphicsSurface.RulerModeOn Then
            _graphicsSurface.ConvertRulerUnitValues(CUnits.GetUnitEnum(_intPREVIOUSSelectedUnitIndex), CUnits.GetUnitEnum(_intSelectedUnitIndex))
        End If

        ' The previous index is updated only here, after every conversion above has used it as the
        ' source unit. Moving this earlier would make each conversion go from the new unit to
        ' itself and leave stored values in the old unit.
        If _intPREVIOUSSelectedUnitIndex <> _intSelectedUnitIndex Then
            If (_frmprops IsNot Nothing) Then
                If (_frmprops.IsOpen) Then
                    _frmprops.Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
                End If
            End If
            '' update previous unit index.
            _intPREVIOUSSelectedUnitIndex = _intSelectedUnitIndex
        End If
    End Sub

    ''' <summary>
    ''' Both a click and keyboard focus mark editing as started and highlight the box.
    ''' </summary>
    Private Sub ToolStripTextBox_UserCouponText_Click(sender As Object, e As EventArgs) Handles ToolStripTextBox_UserCouponText.Click, ToolStripTextBox_UserCouponText.GotFocus
        _graphicsSurface.UserIsEditingCouponText(True)
        ToolStripButton_FinishedUserTextEditing.Enabled = True
        ToolStripTextBox_UserCouponText.BackColor = _clrTextBoxHighlightColor
    End Sub

    Private Sub ToolStripTextBox_UserCouponText_ReturnKeyPress(sender As Object, e As KeyPressEventArgs) Handles ToolStripTextBox_UserCouponText.KeyPress
        ' Enter arrives as a carriage return, whose character code 13 equals Keys.Enter.
        If Asc(e.KeyChar) = System.Windows.Forms.Keys.Enter Then
            CommitUserText()
        End If
    End Sub

    Private Sub ToolStripTextBox_UserCouponText_LostFocus(sender As Object, e As EventArgs) Handles ToolStripTextBox_UserCouponText.LostFocus
        ' An enabled button marks uncommitted edits; after an Enter or button commit it is
        ' disabled, so leaving the box does nothing more.
        If ToolStripButton_FinishedUserTextEditing.Enabled Then
            CommitUserText()
        End If
    End Sub

    ''' <summary>
    ''' The engine text follows every keystroke, but the coupon is only regenerated on commit.
    ''' </summary>
    Private Sub ToolStripTextBox_UserCouponText_TextChanged(sender As Object, e As EventArgs) Handles ToolStripTextBox_UserCouponText.TextChanged
        _graphicsSurface.UserIsEditingCouponText(True)
        ToolStripButton_FinishedUserTextEditing.Enabled = True
        _CEngineRef.UserCouponText = ToolStripTextBox_UserCouponText.Text
    End Sub

    Private Sub ToolStripButton_FinishedUserTextEditing_Click(sender As Object, e As EventArgs) Handles ToolStripButton_FinishedUserTextEditing.Click
        CommitUserText()
    End Sub

    Private Sub CommitUserText()
        _CEngineRef.UserCouponText = ToolStripTextBox_UserCouponText.Text
        ToolStripTextBox_UserCouponText.BackColor = SystemColors.Window
        ToolStripButton_FinishedUserTextEditing.Enabled = False
        _graphicsSurface.UserIsEditingCouponText(False)
        ReGenerate()
        ' Moving focus to the surface raises LostFocus on the text box; the button is already
        ' disabled by then, so that handler does not commit a second time.
        _graphicsSurface.Focus()
    End Sub

    Private Sub SetUserCouponText()
        ' Setting Text raises TextChanged, which enables the button, so the next line must run
        ' after it to leave the box in the committed state.
        ToolStripTextBox_UserCouponText.Text = _CEngineRef.UserCouponText.ToString()
        ToolStripButton_FinishedUserTextEditing.Enabled = False
    End Sub

    ''' GETS ITEMS FROM XML FILE
    Private Sub ReadCouponFile_Config_Section(ByRef xmlReader As Xml.XmlTextReader,
                                              fileVersion As System.Version,
                                              StyleUsed As CouponEngine.MConstants_MISC.eCOUPONSTYLE)

        ' Reads the config section, then for older file versions copies the single legacy size
        ' values into every coupon style. Files before 2.0 get length, width, pads, anti-pad and
        ' via; files from 2.0 to 3.1 get pads, anti-pad and via only.
        Dim isOK As Boolean
        isOK = False

        _CEngineRef.ReadConfigSection_CXF_FILE(xmlReader, isOK)


        '' load items older than Version 2.0
        '' backward comaptiblity earlier than V1.9.6 H

        '' Earlier than FileVersion 2.0  ==>> for Backwards compatiblity
        If (fileVersion < New Version(2, 0)) Then

            '' Coupon_Length_Legacy
            '' Coupon_Width_Legacy
            _CEngineRef.STYLE1_Coupon_Length = _CEngineRef.Coupon_Length_Legacy
            _CEngineRef.STYLE2_3_Coupon_Length = _CEngineRef.Coupon_Length_Legacy
            _CEngineRef.STYLE4_Coupon_Length = _CEngineRef.Coupon_Length_Legacy
            _CEngineRef.STYLE_SMA1_Coupon_Length = _CEngineRef.Coupon_Length_Legacy
            _CEngineRef.STYLE_SMA2_Coupon_Length = _CEngineRef.Coupon_Length_Legacy
            _CEngineRef.STYLE_RIE_Coupon_Length = _CEngineRef.Coupon_Length_Legacy
            _CEngineRef.STYLE1_Coupon_Width = _CEngineRef.Coupon_Width_Legacy
            _CEngineRef.STYLE2_3_Coupon_Width = _CEngineRef.Coupon_Width_Legacy
            _CEngineRef.STYLE4_Coupon_Width = _CEngineRef.Coupon_Width_Legacy
            _CEngineRef.STYLE_SMA1_Coupon_Width = _CEngineRef.Coupon_Width_Legacy
            _CEngineRef.STYLE_SMA2_Coupon_Width = _CEngineRef.Coupon_Width_Legacy
            _CEngineRef.STYLE_RIE_Coupon_Width = _CEngineRef.Coupon_Width_Legacy

            ' Every style takes the file's single legacy auto-width setting for pre-2.0 files, so
            ' the width copied above is kept unless auto width was on or the width is zero.
            _CEngineRef.STYLE1_Coupon_AutoWidth = CBool(_CEngineRef.Coupon_AutoWidthLegacy)
            _CEngineRef.STYLE2_3_Coupon_AutoWidth = CBool(_CEngineRef.Coupon_AutoWidthLegacy)
            _CEngineRef.STYLE4_Coupon_AutoWidth = CBool(_CEngineRef.Coupon_AutoWidthLegacy)
            _CEngineRef.STYLE_SMA1_Coupon_AutoWidth = CBool(_CEngineRef.Coupon_AutoWidthLegacy)
            _CEngineRef.STYLE_SMA2_Coupon_AutoWidth = CBool(_CEngineRef.Coupon_AutoWidthLegacy)
            _CEngineRef.STYLE_RIE_Coupon_AutoWidth = CBool(_CEngineRef.Coupon_AutoWidthLegacy)

            '' if the old width is zero then set the corresponding AutoWidth to True
            '' - may not following internal logic, but represents users intent
            If (_CEngineRef.STYLE1_Coupon_Width = 0.0F) Then _CEngineRef.STYLE1_Coupon_AutoWidth = True
            If (_CEngineRef.STYLE2_3_Coupon_Width = 0.0F) Then _CEngineRef.STYLE2_3_Coupon_AutoWidth = True
            If (_CEngineRef.STYLE4_Coupon_Width = 0.0F) Then _CEngineRef.STYLE4_Coupon_AutoWidth = True
            If (_CEngineRef.STYLE_SMA1_Coupon_Width = 0.0F) Then _CEngineRef.STYLE_SMA1_Coupon_AutoWidth = True
            If (_CEngineRef.STYLE_SMA2_Coupon_Width = 0.0F) Then _CEngineRef.STYLE_SMA2_Coupon_AutoWidth = True
            If (_CEngineRef.STYLE_RIE_Coupon_Width = 0.0F) Then _CEngineRef.STYLE_RIE_Coupon_AutoWidth = True

            '' pad sizes and via hole size
            _CEngineRef.STYLE1_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy
            _CEngineRef.STYLE2_3_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy
            _CEngineRef.STYLE4_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy
            _CEngineRef.STYLE_SMA1_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy
            _CEngineRef.STYLE_SMA2_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy
            _CEngineRef.STYLE_RIE_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy

            _CEngineRef.STYLE1_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy
            _CEngineRef.STYLE2_3_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy
            _CEngineRef.STYLE4_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy
            _CEngineRef.STYLE_SMA1_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy
            _CEngineRef.STYLE_SMA2_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy
            _CEngineRef.STYLE_RIE_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy

            _CEngineRef.STYLE1_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy
            _CEngineRef.STYLE2_3_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy
            _CEngineRef.STYLE4_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy
            _CEngineRef.STYLE_SMA1_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy
            _CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy
            _CEngineRef.STYLE_RIE_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy

            _CEngineRef.STYLE1_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
            _CEngineRef.STYLE2_3_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
            _CEngineRef.STYLE4_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
            _CEngineRef.STYLE_SMA1_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
            _CEngineRef.STYLE_SMA2_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
            _CEngineRef.STYLE_RIE_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
        End If

        '' pad size added to each coupon style in V2.3
        '' probe position and size
        '' this was not added to all coupons per style in V 2.3 and before
        '' must assign to old (pre V 2.3) value
        If (fileVersion <= New Version(3, 1)) Then
            ' Together with the outer test, this covers files from 2.0 up to 3.1; older files got
            ' these values in the block above. System.Version treats an unset build as -1, so a
            ' file version 3.1.0 compares greater than 3.1 and skips this block, while 2.0.0 still
            ' passes the lower bound.
            If (fileVersion >= New Version(2, 0)) Then
                _CEngineRef.STYLE1_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy
                _CEngineRef.STYLE2_3_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy
                _CEngineRef.STYLE4_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy
                _CEngineRef.STYLE_SMA1_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy
                _CEngineRef.STYLE_SMA2_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy
                _CEngineRef.STYLE_RIE_Signal_Pad_Size = _CEngineRef.Signal_Pad_Size_Legacy

                _CEngineRef.STYLE1_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy
                _CEngineRef.STYLE2_3_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy
                _CEngineRef.STYLE4_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy
                _CEngineRef.STYLE_SMA1_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy
                _CEngineRef.STYLE_SMA2_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy
                _CEngineRef.STYLE_RIE_Ground_Pad_Size = _CEngineRef.Ground_Pad_Size_Legacy

                _CEngineRef.STYLE1_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy
                _CEngineRef.STYLE2_3_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy
                _CEngineRef.STYLE4_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy
                _CEngineRef.STYLE_SMA1_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy
                _CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy
                _CEngineRef.STYLE_RIE_Anti_Pad_Addition_Size = _CEngineRef.Anti_Pad_Addition_Size_Legacy

                _CEngineRef.STYLE1_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
                _CEngineRef.STYLE2_3_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
                _CEngineRef.STYLE4_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
                _CEngineRef.STYLE_SMA1_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
                _CEngineRef.STYLE_SMA2_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
                _CEngineRef.STYLE_RIE_Via_Hole_Size = _CEngineRef.Via_Hole_Size_Legacy
            End If
        End If

    End Sub

    Private Sub ReadCouponFile_Probe_Section(ByRef xmlReader As Xml.XmlTextReader)

        Dim SingleEndedProbe As String
        Dim DifferentialProbe As String
        Dim OtherProbe As String

        SingleEndedProbe = ""
        DifferentialProbe = ""
        OtherProbe = ""

        ' Reads until the end of PROBES_SECTION; end nodes with other names are passed over.
        While (xmlReader.Read())
            '' reaches end of a specific user category
            If (xmlReader.NodeType = Xml.XmlNodeType.EndElement) Then

                ' Only non-empty names are assigned, so an empty or missing element keeps the
                ' engine's current selection. If input ends without this end element, nothing is
                ' assigned.
                If (xmlReader.Name = "PROBES_SECTION") Then

                    '' only assign the probes if they should be
                    '' if string is empty then don't assign..
                    If (SingleEndedProbe <> "") Then _CEngineRef.Probe.CurrentSelected_SingleEndedProbe = SingleEndedProbe
                    If (DifferentialProbe <> "") Then _CEngineRef.Probe.CurrentSelected_DifferentialProbe = DifferentialProbe
                    If (OtherProbe <> "") Then
                        _CEngineRef.Probe.CurrentSelected_OtherProbe = OtherProbe
                    End If

                    '' exit sub
                    Exit While

                End If

                '' otherwise must stop when the particular user category is finished reading
            Else

                ' Each PROBE_SELECTION group clears the single-ended and differential names, so
                ' only the last group's values are kept; OtherProbe is not cleared and keeps the
                ' last one read.
                If (xmlReader.Name = "PROBE_SELECTION") Then
                    '' probe group
                    SingleEndedProbe = ""
                    DifferentialProbe = ""
                    Continue While

                End If

                Select Case xmlReader.Name

                    '' skip Nodes
                    '' PROBES_SECTION
                    '' PROBE_SELECTION
                    Case "PROBE_SE"
                        ' Moves from the element onto its text node before reading the content.
                        xmlReader.Read()
                        SingleEndedProbe = xmlReader.ReadContentAsString()

                    Case "PROBE_DIFF"
                        xmlReader.Read()
                        DifferentialProbe = xmlReader.ReadContentAsString()

                    Case "PROBE_OTHER"
                        xmlReader.Read()
                        ' A saved probe with the older name is loaded under the name ATLAS GGB
                        ' SET2DIL.
                        OtherProbe = xmlReader.ReadContentAsString

                        '' assign new other probe
                        If (OtherProbe = "ATLAS VNA SET2DIL") Then OtherProbe = "ATLAS GGB SET2DIL"


                End Select

            End If

        End While
    End Sub

    '' only called prior to opening a file. Default file has all info for the two layer
    Private Sub ReadCouponFile_Layers_Section(ByRef xmlReader As Xml.XmlTextReader, FileVersion As System.Version)

        '' earlier than coupon version 2.0 = convert layer data
        ''   (change the layerWidthStyle values from 0,1,2) to combinations of
        ''   layerWidth AND the layerWidthModeAutoControl.AutoWidth  (true,false)

        '' earlier than Coupon version 2.3
        '' there will be duplicate layers (2 layers with same number) , for signal , ground
        '''    All mixed layers are signal. Now all mixed layers could be signal or ground
        '''     now new variable INVERT_TEXT where page is printed text backwards
        '''        only applicable to Ground layers


        Dim LayerNum As Integer
        LayerNum = 0


        Dim LayerType As StackLayerData.CConstants.eLAYERTYPE

        Dim FoundMixedLayer As Boolean
        Dim FoundInvertTextSetting As Boolean

        Dim MixedProcessing As StackLayerData.CConstants.eMixedLayerProcessing

        FoundMixedLayer = False
        FoundInvertTextSetting = False

        Dim InvertTextSetting As Boolean

        ' Cleared on each read so a reminder from a previous file does not carry over.
        _blnOldMixedLayerDataInFile = False


        ' Reading stops at the end of LAYERS_SECTION; layers are appended to LayersList in file
        ' order.
        While (xmlReader.Read())
            '' reaches end of LAYERS section
            If (xmlReader.NodeType = Xml.XmlNodeType.EndElement) Then

                '' stops at Layer Description EndNote
                If (xmlReader.Name = "LAYERS_SECTION") Then
                    '' may not need to add the layer values.. (already added??)
                    '' method of Add adds new values only.
                    '' is a LL (.NET 2003) Collection...
                    Exit While
                End If

                '' otherwise must stop when the particular node is finished reading
            Else

                '' load the Layer Description
                '' LAYER_NUMBER, LAYER_TYPE
                Select Case xmlReader.Name

                    '' skip Nodes
                    '' LAYERS_SECTION
                    '' LAYER
                    Case "LAYER"
                        ' Starts a new layer; MixedProcessing and the found flags are not reset here.
                        LayerNum = 0
                        LayerType = StackLayerData.CConstants.eLAYERTYPE.layerNotDefined

                    Case "LAYER_NUMBER"
                        xmlReader.Read()
                        LayerNum = xmlReader.ReadContentAsInt()

                    Case "LAYER_TYPE"
                        '' technically should be before the width is read
                        xmlReader.Read()
                        ' Matching ignores case. Unknown text leaves LayerType at the layerNotDefined
                        ' set at LAYER, so that layer is never added.
                        Select Case xmlReader.ReadContentAsString().ToUpper
                            Case "SIGNAL"
                                LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL
                            Case "PLANE"
                                LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE
                            Case "MIXED"
                                LayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED
                        End Select


                        '' layer processing variable only for MIXED layer type
                    Case "LAYER_MIXED_PROCESSING_MODE"
                        xmlReader.Read()
                        ' Unknown text leaves MixedProcessing unchanged, but the mixed layer flag is
                        ' still set below.
                        Select Case xmlReader.ReadContentAsString().ToUpper
                            Case "NONE"
                                MixedProcessing = StackLayerData.CConstants.eMixedLayerProcessing.NotMixedLayer
                            Case "SIGNAL_PROC"
                                MixedProcessing = StackLayerData.CConstants.eMixedLayerProcessing.ProcessAsSignal
                            Case "PLANE_PROC"
                                MixedProcessing = StackLayerData.CConstants.eMixedLayerProcessing.ProcessAsPlane
                        End Select

                        '' flag as true
                        FoundMixedLayer = True

                    Case "INVERT_TEXT"
                        xmlReader.Read()
                        InvertTextSetting = xmlReader.ReadContentAsBoolean()
                        FoundInvertTextSetting = True


                End Select

                '' during read process used to set needed flags
                If (FileVersion < MConstants._COUPON_FILE_VERSION_V4_0) Then FoundMixedLayer = True
                If (FileVersion < MConstants._COUPON_FILE_VERSION_V5_8) Then FoundInvertTextSetting = True

                '' when reaches each ending Node where a value is present determine if it is time to add the layer 
                If ((LayerNum > 0) AndAlso (LayerType <> StackLayerData.CConstants.eLAYERTYPE.layerNotDefined)) Then

                    '' must have read the layer mixed layer and invert text setting before adding the layer
                    If FoundMixedLayer Then

                        If FoundInvertTextSetting Then

                            ''** add the layer. Layers will be added by the layer number used.
                            ''** The number added will either be the signal OR the Ground depending on type
                            ''  NONE, SIGNAL_PROC, PLANE_PROC
                            If LayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED Then
                                ' A mixed layer saved with no processing mode is loaded as signal,
                                ' and the flag records that the file held such data so the user
                                ' can be reminded.
                                If MixedProcessing = StackLayerData.CConstants.eMixedLayerProcessing.NotMixedLayer Then
                                    '' assign to signal
                                    _blnOldMixedLayerDataInFile = True
                                    MixedProcessing = StackLayerData.CConstants.eMixedLayerProcessing.ProcessAsSignal
                                End If
                            End If

                            ' InvertTextSetting keeps its last read value across layers; in a file
                            ' with no INVERT_TEXT element it stays False for every layer.
                            _stackUpData.LayersList.Add(New StackLayerData.CLayer(LayerNum, LayerType, MixedProcessing, InvertTextSetting))

                            ''' set back to false so cannot read a second duplicate mixed layer info
                            FoundMixedLayer = False
                            FoundInvertTextSetting = False

                            '' reset PLANE PROC
                            MixedProcessing = StackLayerData.CConstants.eMixedLayerProcessing.NotMixedLayer

                        End If
                    End If
                End If

            End If

        End While
    End Sub

End Class
