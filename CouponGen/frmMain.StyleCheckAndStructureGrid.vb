' Validates the structures marked for generation against the active coupon style, and manages the
' structures grid. The validation function checks each structure's signal and reference layers
' through the coupon engine and builds up to six colour-tagged lines per structure. It writes
' those lines into a shared report dialog, appends any incompatible structures reported by the
' style's engine, and sets the dialog title and flash timer from the overall result. The dialog
' field is created or recreated by the initialiser, which both validation paths call before
' writing to it. Duplicate, remove and edit read the structure ID from column 3 of the selected
' rows, while bulk selection sets each structure's ToBeGenerated flag by its type.
Imports System.Math
Imports System.ComponentModel
Imports CouponEngine
Imports ControlledImpedanceStructures
Imports StackLayerData
Imports Metrics
Imports System.Resources
Imports System.Drawing.Printing
Imports ApplicationSettings

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks every structure marked ToBeGenerated against the current coupon style, writes a
    ''' colour-coded report into the validation dialog and returns True only when every checked
    ''' structure passes. With no structures, or none marked for generation, it returns True after
    ''' giving the dialog the passing title and stopping the flash timer.
    ''' </summary>
    Private Function CheckAndReportForValidReferencePlanesForAllStructures_All_Other_Styles(ByVal blnForceOpen As Boolean) As Boolean
        ' Early exit when there is nothing to check. In this case blnForceOpen is ignored, so the
        ' dialog is refreshed but never shown from here.
        If _impedanceStructures.StructuresUsedList.Count = 0 OrElse _impedanceStructures.ToBeGeneratedCount() = 0 Then
            ' The initialiser must run before ShowValidationPassed. That call writes to
            ' _frmValidateStructuresReportDialog, which is Nothing until the initialiser first
            ' creates it.
            Initialise_validation_structures_report_dialog_form()
            ShowValidationPassed()
            Return True
        End If

        ' Starts True and is only ever set to False, so a single failing structure makes the whole
        ' report and the return value fail.
        Dim blnReportAllOK As Boolean = True

        ' Each tuple is one report line: its text and the colour it is drawn in. A line whose text
        ' stays empty is skipped when the report is written, so unused lines simply do not appear.
        Dim sStructureIdDetails As (String, Color) = ("", Color.Black)
        Dim sStructureNameDetails As (String, Color) = ("", Color.Black)
        Dim sSignalLayerDetails As (String, Color) = ("", Color.Black)
        Dim sSignalLayerDetails2 As (String, Color) = ("", Color.Black)
        Dim sRefPlaneLayerDetails1 As (String, Color) = ("", Color.Black)
        Dim sRefPlaneLayerDetails2 As (String, Color) = ("", Color.Black)

        ' Orange colour that marks a reference plane that is a valid plane but lies outside the
        ' signal layer's search layers. This keeps it visually distinct from the red used for
        ' wrong layer types.
        Dim clrOutOfScope As Color = Color.FromArgb(209, 96, 4)

        ' Clears the report text so this run's lines do not follow the previous run's lines.
        Initialise_validation_structures_report_dialog_form()

        ' Every used structure is visited, but only those with ToBeGenerated set are checked or
        ' reported.
        For s_item = 0 To _impedanceStructures.StructuresUsedList.Count - 1
            Dim loc_Structure As CStructure = _impedanceStructures.StructuresUsedList(s_item)
            Dim blnIsValidForStyle As Boolean = True

            If loc_Structure.ToBeGenerated = True Then
                ' The last four lines are cleared for every structure; otherwise a structure with
                ' one signal layer or fewer planes would print the previous structure's lines.
                ' sStructureIdDetails and sStructureNameDetails need no reset because their text and
                ' colour are always reassigned below.
                sSignalLayerDetails = ("", Color.Black)
                sSignalLayerDetails2 = ("", Color.Black)
                sRefPlaneLayerDetails1 = ("", Color.Black)
                sRefPlaneLayerDetails2 = ("", Color.Black)

                ' 2 means both reference planes are set and 1 means only one of them is set. 0
                ' means groundless and is reported as valid with no plane checks.
                Dim intPlaneConfigurationID As Integer = 0
                ' Example: Upper=3 and Lower=0 gives 1, while Upper=3 and Lower=5 gives 2. A value
                ' not above zero counts as unset, because the initial 0 remains whenever neither
                ' of the first two tests holds.
                If loc_Structure.RefPlaneLayerUpper > 0 AndAlso loc_Structure.RefPlaneLayerLower > 0 Then
                    intPlaneConfigurationID = 2
                ElseIf loc_Structure.RefPlaneLayerUpper > 0 OrElse loc_Structure.RefPlaneLayerLower > 0 Then
                    intPlaneConfigurationID = 1
                ElseIf loc_Structure.RefPlaneLayerUpper = 0 AndAlso loc_Structure.RefPlaneLayerLower = 0 Then
                    intPlaneConfigurationID = 0
                End If

                _CEngineRef.Get_Ref_Layer_Configuration(loc_Structure.SignalLayer1, loc_Structure.SignalLayer2)

                Dim blnIsBroadsideCoupled As Boolean = False
                ' A structure is treated as broadside only when its main type is broadside coupled
                ' and both signal layers are above zero. A broadside type with SignalLayer2 = 0
                ' keeps the flag False and is reported through the single-signal-layer branch.
                If loc_Structure.Structure_MainType = eSTRUCTURE_MAINTYPE.BroadsideCoupled Then
                    If loc_Structure.SignalLayer1 > 0 AndAlso loc_Structure.SignalLayer2 > 0 Then
                        blnIsBroadsideCoupled = True
                    ElseIf loc_Structure.SignalLayer1 > 0 AndAlso loc_Structure.SignalLayer2 = 0 Then
                        blnIsBroadsideCoupled = False
                    End If
                End If

                Dim listSearchLayers As List(Of Integer)
                Dim sStructureDetails As List(Of (String, Color))

                ' DESC
                sStructureIdDetails.Item1 = String.Format("{0} : {1}", _locStringResource.GetString("STR_STRUCTURE_ID"), loc_Structure.Structure_ID.ToString)
                sStructureNameDetails.Item1 = String.Format("{0}", loc_Structure.Structure_Name.ToString)

                ' SIGNAL LAYER(S)
                If blnIsBroadsideCoupled = False Then
                    ' Text takes the form "label : layer : ", and the verdict string is appended
                    ' to it by whichever check follows.
                    sSignalLayerDetails.Item1 = String.Format("{0} : {1} : ", _locStringResource.GetString("STR_STRUCTURE_SIG_LAYER"), loc_Structure.SignalLayer1.ToString)

                    ' Coplanar waveguides follow style-specific rules. Style 1 needs a signal
                    ' layer or a mixed layer processed as signal. Styles 2 and 3 need a mixed
                    ' layer processed as plane. Any other style rejects them outright.
                    If CStructuresMain.IsTypeAnyCoplanarWaveguide(loc_Structure.Structure_MainType) = True Then
                        If _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1 Then
                            If _CEngineRef.IsSignalLayer(loc_Structure.SignalLayer1) = False AndAlso _CEngineRef.IsMixedLayerProcessedAsSignal(loc_Structure.SignalLayer1) = False Then
                                sSignalLayerDetails.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_WAVEGUIDES_ON_STYLE1"))
                                sSignalLayerDetails.Item2 = Color.Red
                                blnIsValidForStyle = False
                            Else
                                sSignalLayerDetails.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_VALID_OK"))
                                sSignalLayerDetails.Item2 = Color.Green
                            End If
                        ElseIf _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE2 OrElse _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE3 Then
                            ' Styles 2 and 3: a waveguide is accepted when its layer is a mixed layer processed as plane (ground fill)
                            If _CEngineRef.IsMixedLayerProcessedAsPlane(loc_Structure.SignalLayer1) Then
                                sSignalLayerDetails.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_VALID_OK"))
                                sSignalLayerDetails.Item2 = Color.Green
                            Else
                                sSignalLayerDetails.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_WAVEGUIDES_ON_STYLE2_3"))
                                sSignalLayerDetails.Item2 = Color.Red
                                blnIsValidForStyle = False
                            End If
                        Else
                            sSignalLayerDetails.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_NOT_SUPPORTED_FOR_THIS_STYLE"))
                            sSignalLayerDetails.Item2 = Color.Red
                            blnIsValidForStyle = False
                        End If 'Current style used check..
                    Else
                        ' Non-waveguide, non-broadside structures pass when the layer is a signal
                        ' layer or a mixed layer processed as signal, whatever the style.
                        If _CEngineRef.IsSignalLayer(loc_Structure.SignalLayer1) = False AndAlso _CEngineRef.IsMixedLayerProcessedAsSignal(loc_Structure.SignalLayer1) = False Then
                            sSignalLayerDetails.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER"))
                            sSignalLayerDetails.Item2 = Color.Red
                            blnIsValidForStyle = False
                        Else
                            sSignalLayerDetails.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_VALID_OK"))
                            sSignalLayerDetails.Item2 = Color.Green
                        End If
                    End If ' COMPLANAR
                ElseIf blnIsBroadsideCoupled = True AndAlso intPlaneConfigurationID = 2 Then
                    'report broadside layer 1
                    sSignalLayerDetails.Item1 = String.Format("{0} : {1} : ", _locStringResource.GetString("STR_STRUCTURE_1ST_SIG_LAYER"), loc_Structure.SignalLayer1.ToString)
                    ' The broadside branch runs only when both reference planes are set. A
                    ' broadside structure with fewer planes matches neither branch, so both of its
                    ' signal lines stay empty and are not printed.
                    If _CEngineRef.IsSignalLayer(loc_Structure.SignalLayer1) = False AndAlso _CEngineRef.IsMixedLayerProcessedAsSignal(loc_Structure.SignalLayer1) = False Then
                        sSignalLayerDetails.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER"))
                        sSignalLayerDetails.Item2 = Color.Red
                        blnIsValidForStyle = False
                    Else
                        sSignalLayerDetails.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_VALID_OK"))
                        sSignalLayerDetails.Item2 = Color.Green
                    End If

                    ' The second signal layer gets its own line and the same
                    ' signal-or-mixed-as-signal test. Either layer failing marks the whole
                    ' structure invalid.
                    sSignalLayerDetails2.Item1 = String.Format("{0} : {1} :", _locStringResource.GetString("STR_STRUCTURE_2ND_SIG_LAYER"), loc_Structure.SignalLayer2.ToString)
                    If _CEngineRef.IsSignalLayer(loc_Structure.SignalLayer2) = False AndAlso _CEngineRef.IsMixedLayerProcessedAsSignal(loc_Structure.SignalLayer2) = False Then
                        sSignalLayerDetails2.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER"))
                        sSignalLayerDetails2.Item2 = Color.Red
                        blnIsValidForStyle = False
                    Else
                        sSignalLayerDetails2.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_VALID_OK"))
                        sSignalLayerDetails2.Item2 = Color.Green
                    End If
                End If 'Is Broadside?

                ' The search layers come from SignalLayer1 alone, even for broadside structures.
                ' Each reference plane must appear in this list to count as in scope.
                listSearchLayers = _CEngineRef.Get_Layers_Of_Influence_All_Other_Styles(loc_Structure.SignalLayer1, True)

                ' REF LAYERS
                ' NO Plane Layers.. groundless
                If intPlaneConfigurationID = 0 Then
                    ' A groundless structure gets a green reference line and leaves
                    ' blnIsValidForStyle unchanged, so it can still pass on its signal checks
                    ' alone.
                    sRefPlaneLayerDetails1.Item1 = String.Format("{0} : {1}", _locStringResource.GetString("STR_STRUCTURE_REF_PLANE"), _locStringResource.GetString("STR_STRUCTURE_NO_PLANES_GROUNDLESS"))
                    sRefPlaneLayerDetails1.Item2 = Color.Green

                ElseIf intPlaneConfigurationID = 1 Then
                    'One single plane ref layer above or below signal layer
                    Dim intSingleRefPlane As Integer = If(loc_Structure.RefPlaneLayerUpper > 0, loc_Structure.RefPlaneLayerUpper, loc_Structure.RefPlaneLayerLower)
                    ' The upper plane is preferred when it is set. Example: Upper=0 and Lower=5
                    ' gives intSingleRefPlane = 5.
                    sRefPlaneLayerDetails1.Item1 = String.Format("{0} : {1} : ", _locStringResource.GetString("STR_STRUCTURE_REF_PLANE"), intSingleRefPlane.ToString)

                    ' The plane is checked in two stages. The first rejects a layer that is
                    ' neither a plane nor a mixed layer processed as plane, shown in red. A layer
                    ' that passes the type test but is missing from listSearchLayers is then
                    ' marked out of scope in orange. Either outcome invalidates the structure.
                    If _CEngineRef.IsPlaneLayer(intSingleRefPlane) = False AndAlso _CEngineRef.IsMixedLayerProcessedAsPlane(intSingleRefPlane) = False Then
                        sRefPlaneLayerDetails1.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER"))
                        sRefPlaneLayerDetails1.Item2 = Color.Red
                        blnIsValidForStyle = False
                    Else

                        If listSearchLayers.Contains(intSingleRefPlane) Then
                            sRefPlaneLayerDetails1.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_VALID_OK"))
                            sRefPlaneLayerDetails1.Item2 = Color.Green
                        Else
                            sRefPlaneLayerDetails1.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_OUT_OF_SCOPE"))
                            sRefPlaneLayerDetails1.Item2 = clrOutOfScope
                            blnIsValidForStyle = False
                        End If
                    End If

                ElseIf intPlaneConfigurationID = 2 Then
                    'Two Plane Layers Ref STRUCTURE
                    'report ref plane layer 1
                    sRefPlaneLayerDetails1.Item1 = String.Format("{0} : {1} : ", _locStringResource.GetString("STR_STRUCTURE_1ST_REF_PLANE"), loc_Structure.RefPlaneLayerUpper.ToString)
                    ' With two planes, the upper and lower planes each go through the same
                    ' two-stage type and scope test and get their own report line.
                    If _CEngineRef.IsPlaneLayer(loc_Structure.RefPlaneLayerUpper) = False AndAlso _CEngineRef.IsMixedLayerProcessedAsPlane(loc_Structure.RefPlaneLayerUpper) = False Then
                        sRefPlaneLayerDetails1.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER"))
                        sRefPlaneLayerDetails1.Item2 = Color.Red
                        blnIsValidForStyle = False
                    Else
                        If listSearchLayers.Contains(loc_Structure.RefPlaneLayerUpper) Then
                            sRefPlaneLayerDetails1.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_VALID_OK"))
                            sRefPlaneLayerDetails1.Item2 = Color.Green
                        Else
                            sRefPlaneLayerDetails1.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_OUT_OF_SCOPE"))
                            sRefPlaneLayerDetails1.Item2 = clrOutOfScope
                            blnIsValidForStyle = False
                        End If
                    End If

                    ' The lower plane is tested independently of the upper one, so both lines can
                    ' show different verdicts for the same structure.
                    sRefPlaneLayerDetails2.Item1 = String.Format("{0} : {1} : ", _locStringResource.GetString("STR_STRUCTURE_2ND_REF_PLANE"), loc_Structure.RefPlaneLayerLower.ToString)
                    If _CEngineRef.IsPlaneLayer(loc_Structure.RefPlaneLayerLower) = False AndAlso _CEngineRef.IsMixedLayerProcessedAsPlane(loc_Structure.RefPlaneLayerLower) = False Then
                        sRefPlaneLayerDetails2.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER"))
                        sRefPlaneLayerDetails2.Item2 = Color.Red
                        blnIsValidForStyle = False
                    Else
                        If listSearchLayers.Contains(loc_Structure.RefPlaneLayerLower) Then
                            sRefPlaneLayerDetails2.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_VALID_OK"))
                            sRefPlaneLayerDetails2.Item2 = Color.Green
                        Else
                            sRefPlaneLayerDetails2.Item1 &= String.Format("{0}", _locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_OUT_OF_SCOPE"))
                            sRefPlaneLayerDetails2.Item2 = clrOutOfScope
                            blnIsValidForStyle = False
                        End If
                    End If
                End If 'Check for One/Two plane or more..

                ' The mark is inserted at position 0, so the ID line reads mark first, then the
                ' localised label and the ID.
                If blnIsValidForStyle Then
                    ' DESCRIPTION
                    sStructureIdDetails.Item1 = sStructureIdDetails.Item1.Insert(0, "✔︎")
                Else
                    'DESCRIPTION
                    sStructureIdDetails.Item1 = sStructureIdDetails.Item1.Insert(0, "✖︎")
                    blnReportAllOK = False
                End If

                ' Colors for validity
                If blnIsValidForStyle Then
                    ' DESCRIPTION
                    sStructureIdDetails.Item2 = Color.Green
                    ' Only the ID and name lines take the overall colour. Each layer line keeps
                    ' the colour of its own check result.
                    sStructureNameDetails.Item2 = Color.Green
                Else
                    ' DESCRIPTION
                    sStructureIdDetails.Item2 = Color.Red
                    sStructureNameDetails.Item2 = Color.Red
                End If

                ' A new list is built for each structure, in a fixed print order: ID, name, signal
                ' 1, signal 2, reference 1, reference 2.
                sStructureDetails = New List(Of (String, Color))
                ' DESC
                sStructureDetails.Add(sStructureIdDetails)
                sStructureDetails.Add(sStructureNameDetails)
                sStructureDetails.Add(sSignalLayerDetails)
                sStructureDetails.Add(sSignalLayerDetails2)
                sStructureDetails.Add(sRefPlaneLayerDetails1)
                sStructureDetails.Add(sRefPlaneLayerDetails2)

                For Each stup In sStructureDetails
                    ' Empty entries are skipped. For example, a one-plane, non-broadside structure
                    ' prints four lines, with signal 2 and reference 2 left out.
                    If stup.Item1 <> "" Then
                        With _frmValidateStructuresReportDialog
                            ' The caret is moved to the end with zero length so that
                            ' SelectionColor applies to the text appended next and not to earlier
                            ' text.
                            .rtxtReport.SelectionStart = .rtxtReport.TextLength
                            .rtxtReport.SelectionLength = 0
                            .rtxtReport.SelectionColor = stup.Item2
                            .rtxtReport.AppendText(stup.Item1 & vbNewLine)
                        End With
                    End If
                Next

                ' Separator line written after each checked structure's block.
                _frmValidateStructuresReportDialog.rtxtReport.AppendText(String.Format("_______________________________________________________________________________________________________{0}", vbNewLine))
            End If
        Next s_item

        ' Grey ink for the incompatible-structures section. The caret is moved to the end so the
        ' colour set below applies to the appended text.
        Dim clrINKHighlight As Color = Color.FromArgb(90, 90, 90) ' SpaceBlack
        _frmValidateStructuresReportDialog.rtxtReport.SelectionStart = _frmValidateStructuresReportDialog.rtxtReport.TextLength
        _frmValidateStructuresReportDialog.rtxtReport.SelectionLength = 0
        ' Report UnSupported Structures IN EITHER VALID OR INVALID CASES..

        Dim lstIncompatibleOnStyle As List(Of CUnGeneratedStructure) = New List(Of CUnGeneratedStructure)

        ' Style 1 has no engine query here, so its list stays empty. Any style not named in this
        ' chain also leaves it empty, and no incompatible section is printed.
        If _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1 Then
        ElseIf _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE2 OrElse _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE3 Then
            lstIncompatibleOnStyle = _CEngineRef.StyleEngine_02_03.GetListOfIncompatibleStructures()
        ElseIf _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE4 Then
            lstIncompatibleOnStyle = _CEngineRef.StyleEngine_04.GetListOfIncompatibleStructures()
        ElseIf _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_SMA_1 Then
            lstIncompatibleOnStyle = _CEngineRef.StyleEngine_SMA_01.GetListOfIncompatibleStructures()
        ElseIf _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_SMA_2 Then
            lstIncompatibleOnStyle = _CEngineRef.StyleEngine_SMA_02.GetListOfIncompatibleStructures()
        ElseIf _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_RIE Then
            lstIncompatibleOnStyle = _CEngineRef.StyleEngine_RIE.GetListOfIncompatibleStructures()
        ElseIf _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_Ingun Then
            lstIncompatibleOnStyle = _CEngineRef.StyleEngine_Ingun.GetListOfIncompatibleStructures()
        ElseIf _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_SPP Then
            lstIncompatibleOnStyle = _CEngineRef.StyleEngine_ATLAS_SPP.GetListOfIncompatibleStructures()

        ElseIf _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3 Then

            ' This style has two engines, and the inline mode flag on the coupon engine decides
            ' which one supplies the list.
            If _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline = True Then
                lstIncompatibleOnStyle = _CEngineRef.StyleEngine_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_INLINE.GetListOfIncompatibleStructures()
            Else
                lstIncompatibleOnStyle = _CEngineRef.StyleEngine_ATLAS_GGB_SET2DIL_SET2SEIL_REV3.GetListOfIncompatibleStructures()
            End If

        ElseIf _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L3 Then
            lstIncompatibleOnStyle = _CEngineRef.StyleEngine_ATLAS_DELTA_L3.GetListOfIncompatibleStructures()
        End If

        ' This section is written whether or not the checks passed, and it has no effect on
        ' blnReportAllOK or the return value.
        If lstIncompatibleOnStyle.Count > 0 Then

            'If There is anything to report (Incompatibles of the style...)
            _frmValidateStructuresReportDialog.rtxtReport.SelectionColor = clrINKHighlight
            _frmValidateStructuresReportDialog.rtxtReport.AppendText("Incompatible Structures" & vbNewLine)
            For Each item In lstIncompatibleOnStyle
                _frmValidateStructuresReportDialog.rtxtReport.SelectionColor = clrINKHighlight
                ' Each entry is printed as "ID: n, Lx, name, reason", using the fields of
                ' CUnGeneratedStructure.
                _frmValidateStructuresReportDialog.rtxtReport.AppendText(String.Format("ID: {0}, L{1}, {2}, {3}", item.StructureID, item.Layer, item.StructureName, item.GetUngenerated_Reason) & vbNewLine)
            Next
        End If

        ' A pass sets the green title and stops the flash timer. A failure sets a red title and
        ' starts the flash timer.
        If blnReportAllOK Then
            ShowValidationPassed()
        Else
            With _frmValidateStructuresReportDialog
                .lblTitle.Text = "✖︎ " & _locStringResource.GetString("STR_VALIDATION_ALL_STRUCTURES_NOT_OK")
                .lblTitle.ForeColor = Color.Red
            End With
            StartFlashTimer()
        End If

        ' The dialog is shown only on request. It is centred manually over this form rather than
        ' by the runtime, because StartPosition is set to Manual first.
        If blnForceOpen Then
            With _frmValidateStructuresReportDialog
                .StartPosition = FormStartPosition.Manual
                .Location = GetPositionForManualCenterParentForm()
                .Show()
            End With
        End If
        Return blnReportAllOK
    End Function

    ''' <summary>
    ''' Reuses the existing dialog only while it is open. When the field is Nothing or the dialog is
    ''' closed, a fresh instance replaces it, so the later writes always have a live form to target.
    ''' </summary>
    Private Sub Initialise_validation_structures_report_dialog_form()
        If _frmValidateStructuresReportDialog Is Nothing Then
            _frmValidateStructuresReportDialog = New frmValidateStructuresReport()
        Else
            If _frmValidateStructuresReportDialog.IsOpen = False Then _frmValidateStructuresReportDialog = New frmValidateStructuresReport()
        End If

        With _frmValidateStructuresReportDialog
            ' Making this form the owner ties the dialog to the main window, and TopMost False
            ' keeps it from floating above other applications.
            .Owner = Me
            .TopMost = False
            ' Word wrap is turned off so each report line, including the long separator, stays on
            ' one visual line.
            .rtxtReport.WordWrap = False
            .rtxtReport.Font = New Font("Arial", 9, FontStyle.Bold)
            ' Selecting all and then clearing empties the report. A single space is then written,
            ' so each report starts with that character.
            .rtxtReport.SelectAll()
            .rtxtReport.Clear()
            .rtxtReport.AppendText(" ")
        End With
    End Sub

    ''' <summary>
    ''' Gives the report dialog the passing title and stops the flash timer, which runs only while
    ''' the last check found an invalid structure.
    ''' </summary>
    Private Sub ShowValidationPassed()
        ' Shared by the early-exit and passing paths so that both end with the same title, colour
        ' and stopped timer.
        _frmValidateStructuresReportDialog.lblTitle.Text = "✔︎ " & _locStringResource.GetString("STR_VALIDATION_ALL_STRUCTURES_OK")
        _frmValidateStructuresReportDialog.lblTitle.ForeColor = Color.Green
        StopFlashTimer()
    End Sub

    Private Sub EditSelectedStructure_CITs_Test_Data()
        ' Uses only the first selected row and needs at least one selected row. Column 3 holds the
        ' structure ID, the same column the duplicate and remove routines read.
        Dim intRow As Integer = Me.dgvStructures.SelectedRows(0).Index
        Dim intStructureID As Integer = CInt(Me.dgvStructures.Rows(intRow).Cells(3).Value)
        Dim objStructure As CStructure = _impedanceStructures.GetUsedStructureObject_By_StructureID(intStructureID) 'current structure data
        Dim frm As New frmCITS_TestEditPerStructure(objStructure)
        ' The edit form is modal and works on the structure object looked up here. DataHasChanged
        ' is set after it closes, whatever the user did in it.
        frm.ShowDialog()
        _CEngineRef.DataHasChanged = True
    End Sub

    Private Function GetPositionForManualCenterParentForm() As Point
        ' Centres the dialog over this form. Example: X=100, Width=801 and dialog Width=400 gives
        ' (401)/2 = 200.5, which CInt rounds to even, 200, so X=300. The Y axis works the same way
        ' with heights.
        Dim intCenterX As Integer = Me.Location.X + CInt((Me.Width - _frmValidateStructuresReportDialog.Width) / 2)
        Dim intCenterY As Integer = Me.Location.Y + CInt((Me.Height - _frmValidateStructuresReportDialog.Height) / 2)
        Return New Point(intCenterX, intCenterY)
    End Function

    Private Sub StructureesGrid_DuplicateSelectedStructure()
        ' The loop runs over each selected row. The row index used for reselection afterwards is
        ' the one taken from the last row processed.
        If Me.dgvStructures.SelectedRows.Count > 0 Then
            Dim intRow As Integer
            Dim intLastRow As Integer
            For Index As Integer = 0 To Me.dgvStructures.SelectedRows.Count - 1
                intRow = Me.dgvStructures.SelectedRows(Index).Index
                intLastRow = Me.dgvStructures.RowCount - 1
                Dim intStructureID As Integer = CInt(Me.dgvStructures.SelectedRows(Index).Cells(3).Value)
                ' A result of -1 means no used structure has that ID, and that row is skipped.
                Dim index_by_pointer As Integer = _impedanceStructures.GetUsedStructureIndex_By_StructureID(intStructureID)
                If index_by_pointer > -1 Then
                    Dim new_impedanceStructure As New CStructure
                    ' Provisional ID, one past the current count. ReAssign_Structure_ID_Numbers
                    ' renumbers the whole list right after the insert.
                    new_impedanceStructure.Structure_ID = _impedanceStructures.StructuresUsedList.Count + 1
                    new_impedanceStructure.Structure_Image = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_Image
                    new_impedanceStructure.Structure_Name = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_Name
                    new_impedanceStructure.Structure_Number = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_Number 'Sequential integer number starting from one
                    ' The copy takes the type, layers, targets, geometry parameters and reference
                    ' planes from the source structure by assignment.
                    new_impedanceStructure.SignalLayer1 = _impedanceStructures.StructuresUsedList(index_by_pointer).SignalLayer1
                    new_impedanceStructure.SignalLayer2 = _impedanceStructures.StructuresUsedList(index_by_pointer).SignalLayer2
                    new_impedanceStructure.Structure_MainType = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_MainType
                    new_impedanceStructure.TargetImpedance = _impedanceStructures.StructuresUsedList(index_by_pointer).TargetImpedance
                    new_impedanceStructure.TargetTolerance = _impedanceStructures.StructuresUsedList(index_by_pointer).TargetTolerance
                    new_impedanceStructure.Structure_SortType = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_SortType
                    'Parameters 
                    new_impedanceStructure.Structure_W1 = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_W1
                    new_impedanceStructure.Structure_W2 = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_W2
                    new_impedanceStructure.Structure_S1 = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_S1
                    new_impedanceStructure.Structure_G1 = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_G1
                    new_impedanceStructure.Structure_G2 = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_G2
                    new_impedanceStructure.Structure_D1 = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_D1
                    new_impedanceStructure.Structure_T1 = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_T1
                    new_impedanceStructure.Structure_O1 = _impedanceStructures.StructuresUsedList(index_by_pointer).Structure_O1
                    new_impedanceStructure.RefPlaneLayerUpper = _impedanceStructures.StructuresUsedList(index_by_pointer).RefPlaneLayerUpper
                    new_impedanceStructure.RefPlaneLayerLower = _impedanceStructures.StructuresUsedList(index_by_pointer).RefPlaneLayerLower


                    ' Loss-structure trace, pad, antipad and via settings are copied so the
                    ' duplicate keeps the source's loss geometry.
                    new_impedanceStructure.Loss_Structure_Trace_Width_Probe_Exit = _impedanceStructures.StructuresUsedList(index_by_pointer).Loss_Structure_Trace_Width_Probe_Exit
                    new_impedanceStructure.Loss_Structure_Trace_Width_Lead_In = _impedanceStructures.StructuresUsedList(index_by_pointer).Loss_Structure_Trace_Width_Lead_In
                    new_impedanceStructure.Loss_Structure_SET2SEIL_Trace_Separation = _impedanceStructures.StructuresUsedList(index_by_pointer).Loss_Structure_SET2SEIL_Trace_Separation
                    new_impedanceStructure.Loss_Structure_Signal_Pad_Size = _impedanceStructures.StructuresUsedList(index_by_pointer).Loss_Structure_Signal_Pad_Size
                    new_impedanceStructure.Loss_Structure_AntiPad_Additional_Size = _impedanceStructures.StructuresUsedList(index_by_pointer).Loss_Structure_AntiPad_Additional_Size
                    new_impedanceStructure.Loss_Structure_Via_Hole_Size = _impedanceStructures.StructuresUsedList(index_by_pointer).Loss_Structure_Via_Hole_Size


                    new_impedanceStructure.Loss_Structure_Via_Hole_Layer_Start = _impedanceStructures.StructuresUsedList(index_by_pointer).Loss_Structure_Via_Hole_Layer_Start
                    new_impedanceStructure.Loss_Structure_Via_Hole_Layer_End = _impedanceStructures.StructuresUsedList(index_by_pointer).Loss_Structure_Via_Hole_Layer_End

                    ' 9-AUG-2023

                    Dim iNumberOfInstances_For_cits_test As Integer
                    ' Single-ended types get 0 instances for the CITs test defaults, and every
                    ' other type gets 1.
                    If CStructuresMain.IsTypeAnySingleEnded(new_impedanceStructure.Structure_MainType) Then
                        iNumberOfInstances_For_cits_test = 0
                    Else
                        iNumberOfInstances_For_cits_test = 1
                    End If
                    ' Test settings come from the global defaults, not from the source structure,
                    ' so a duplicate does not inherit per-structure CITs edits.
                    new_impedanceStructure.Assign_CITs_Test_Settings_From_Global_Defaults(_CITS_DefaultGlobalSettings, iNumberOfInstances_For_cits_test)


                    ' 20-NOV-2023
                    Dim insertion_index As Integer = _impedanceStructures.GetStructureInsertionIndex(new_impedanceStructure.SignalLayer1, _CEngineRef.StackupRef.FirstLayerNumber, _CEngineRef.StackupRef.LastLayerNumber)
                    _impedanceStructures.StructuresUsedList.Insert(insertion_index, new_impedanceStructure)

                    _impedanceStructures.ReAssign_Structure_ID_Numbers()
                End If
            Next
            ' If the last processed row was the grid's last row, the row above it is selected
            ' instead. Example: intRow = intLastRow = 5 gives 4, and a single row 0 stays 0.
            If intRow = intLastRow Then
                If intRow > 0 Then
                    intRow = intLastRow - 1
                Else
                    intRow = 0
                End If
            End If
            ' Rebuilds the grid from the updated list and selects intRow. DataHasChanged is set
            ' only when at least one row was selected.
            StructuresGrid_ApplyUpdateChanges(intRow)
            _CEngineRef.DataHasChanged = True
        End If
        ' ZoomExtents runs even when no row was selected.
        ZoomExtents()
    End Sub

    Private Sub StructuresGrid_RemoveHighlightedStructure()
        If Me.dgvStructures.SelectedRows.Count > 0 Then
            Dim intRow As Integer
            Dim intLastRow As Integer
            For Index As Integer = 0 To Me.dgvStructures.SelectedRows.Count - 1
                intRow = Me.dgvStructures.SelectedRows(Index).Index
                intLastRow = Me.dgvStructures.RowCount - 1
                Dim intStructureID As Integer = CInt(Me.dgvStructures.SelectedRows(Index).Cells(3).Value)
                ' Each structure is removed by its list index, found through the ID in column 3.
                ' IDs that are not found (-1) are skipped.
                Dim index_by_pointer As Integer = _impedanceStructures.GetUsedStructureIndex_By_StructureID(intStructureID)
                If index_by_pointer > -1 Then
                    _impedanceStructures.StructuresUsedList.RemoveAt(index_by_pointer)
                End If
            Next
            ' Uses the same reselection rule as duplication: when the last grid row was processed,
            ' the row above it is chosen.
            If intRow = intLastRow Then
                If intRow > 0 Then
                    intRow = intLastRow - 1
                Else
                    intRow = 0
                End If
            End If
            StructuresGrid_ApplyUpdateChanges(intRow)
        End If
        ' Unlike duplication, removal marks the data as changed even when no row was selected.
        _CEngineRef.DataHasChanged = True
        ZoomExtents()
    End Sub

    Private Sub StructuresGrid_Select_SingleEndedOnly()
        ' Each structure is set explicitly, so single-ended types become True and all others
        ' become False. The list is reached through _CEngineRef.ImpStructuresRef, and the grid is
        ' not refreshed here.
        For Index As Integer = 0 To Me._CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            If CStructuresMain.IsTypeAnySingleEnded(Me._CEngineRef.ImpStructuresRef.StructuresUsedList(Index).Structure_MainType) = True Then
                Me._CEngineRef.ImpStructuresRef.StructuresUsedList(Index).ToBeGenerated = True
            Else
                Me._CEngineRef.ImpStructuresRef.StructuresUsedList(Index).ToBeGenerated = False
            End If
        Next
    End Sub

    Private Sub StructuresGrid_Select_DifferentialOnly()
        For Index As Integer = 0 To Me._CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            Dim StructureMainType As eSTRUCTURE_MAINTYPE = Me._CEngineRef.ImpStructuresRef.StructuresUsedList(Index).Structure_MainType
            ' Differential types and broadside-only types are selected together, and every other
            ' type is deselected.
            If CStructuresMain.IsTypeAnyDifferential(StructureMainType) = True OrElse CStructuresMain.IsTypeOnlyBroadside(StructureMainType) = True Then
                Me._CEngineRef.ImpStructuresRef.StructuresUsedList(Index).ToBeGenerated = True
            Else
                Me._CEngineRef.ImpStructuresRef.StructuresUsedList(Index).ToBeGenerated = False
            End If
        Next
    End Sub

    Private Sub StructuresGrid_UnSelectAll()
        ' Delegates to the engine to clear ToBeGenerated on all structures at once.
        Me._CEngineRef.EnableAllStructures(False)
    End Sub

    Private Sub StructuresGrid_SelectAll()
        ' Delegates to the engine to set ToBeGenerated on all structures at once.
        Me._CEngineRef.EnableAllStructures(True)
    End Sub

End Class
