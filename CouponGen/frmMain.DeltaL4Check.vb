' Checks the reference planes and signal layers of every impedance structure marked for generation
' under the Delta L4 style, and writes a coloured per-structure report into the validation report
' dialog's rich text box. The dialog is initialised before any text is appended. Each structure's
' layer numbers are classified through _CEngineRef, and structures the style engine reports as
' incompatible are listed afterwards in grey. The dialog title then shows pass or fail (failure
' also starts the flash timer), and the dialog is shown only when forced.
Imports Metrics
Imports StackLayerData
Imports StringTools
Imports CouponEngine
Imports ControlledImpedanceStructures
Imports ApplicationSettings
Imports System.Drawing
Imports System.Text
Imports SI_ImageControl_DLL

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables"

#End Region
    ''' <summary>
    ''' Returns True only when every structure to be generated passes; one failure makes it False,
    ''' but every structure is still reported, and blnForceOpen also displays the dialog.
    ''' </summary>
    Private Function CheckAndReportForValidReferencePlanesForAllStructures_Style_DeltaL4_Final(Optional blnForceOpen As Boolean = False) As Boolean
        ' With nothing to generate there is nothing to check: the report dialog is initialised,
        ' shows the passing title and the flash timer is stopped before returning True.
        If _impedanceStructures.StructuresUsedList.Count = 0 OrElse _impedanceStructures.ToBeGeneratedCount() = 0 Then
            Initialise_validation_structures_report_dialog_form()
            ShowValidationPassed()
            Return True
        End If
        Dim blnOkToContinue As Boolean = True

        ' Each report line is a (text, colour) pair declared outside the loop, so values left from
        ' the previous structure carry over unless reassigned; lines whose text is empty are never
        ' written.
        Dim Report_ID_Line As (String, Color) = ("", Color.Black)
        Dim Report_Name_Line As (String, Color) = ("", Color.Black)
        Dim Report_SignalLayer_Line As (String, Color) = ("", Color.Black)
        Dim Report_MainType_Line As (String, Color) = ("", Color.Black)
        Dim Report_RefPlaneULine As (String, Color) = ("", Color.Black)
        Dim Report_RefPlaneLLine As (String, Color) = ("", Color.Black)

        Initialise_validation_structures_report_dialog_form()

        ' Loop through all structures and determine which are reference-less
        For i As Integer = 0 To _impedanceStructures.StructuresUsedList.Count - 1
            Dim aStrut As ControlledImpedanceStructures.CStructure = _impedanceStructures.StructuresUsedList(i)
            Dim blnThisStructureRefPlanes_Valid As Boolean = True

            If aStrut.ToBeGenerated = True Then

                ' Resetting the signal-layer colour matters for non-differential types, whose line
                ' keeps only the label prefix and stays black.
                Report_SignalLayer_Line.Item2 = Color.Black
                ' Clearing the lower-plane line stops a previous two-plane structure's line from
                ' appearing under a structure with fewer planes.
                Report_RefPlaneLLine = ("", Color.Black)

                ' Upper and lower both set gives 2. Only one of them set gives 1. Neither set gives 0.
                Dim RefPlaneCount As Integer = 0
                ' Only positive layer numbers count as set, e.g. Upper 3 and Lower 0 gives 1,
                ' while negative values with no positive partner leave the count at 0.
                If aStrut.RefPlaneLayerUpper > 0 AndAlso aStrut.RefPlaneLayerLower > 0 Then
                    RefPlaneCount = 2
                ElseIf aStrut.RefPlaneLayerUpper > 0 OrElse aStrut.RefPlaneLayerLower > 0 Then
                    RefPlaneCount = 1
                ElseIf aStrut.RefPlaneLayerUpper = 0 AndAlso aStrut.RefPlaneLayerLower = 0 Then
                    RefPlaneCount = 0
                End If

                Report_ID_Line.Item1 = $"{_locStringResource.GetString("STR_STRUCTURE_ID")} : {aStrut.Structure_ID.ToString}"
                Report_Name_Line.Item1 = $"{aStrut.Structure_Name.ToString}"
                Report_SignalLayer_Line.Item1 = $"{_locStringResource.GetString("STR_STRUCTURE_SIG_LAYER")} : {aStrut.SignalLayer1.ToString} : "

                ' Check to see if the structure is a differential type - in which case the signal layer is allowed to be mixed
                If CStructuresMain.IsTypeOnlyRegularDifferential(aStrut.Structure_MainType).Item1 Then ' for differential pairs, the signal layer(s) must be standard
                    ' A signal layer passes if the engine classes it as either a signal layer or a
                    ' mixed layer.
                    If _CEngineRef.IsSignalLayer(aStrut.SignalLayer1) = False AndAlso _CEngineRef.IsMixedlayer(aStrut.SignalLayer1) = False Then
                        Report_SignalLayer_Line.Item1 &= $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER")}"
                        Report_SignalLayer_Line.Item2 = Color.Red
                        blnThisStructureRefPlanes_Valid = False
                    Else
                        Report_SignalLayer_Line.Item1 &= $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                        Report_SignalLayer_Line.Item2 = Color.Green
                    End If
                End If

                ' The rule is that the only allowed option is to have either 2 valid upper and lower Refplanes specified OR NO Refplanes specified at all
                If RefPlaneCount = 0 Then
                    Report_RefPlaneULine.Item1 = $"{_locStringResource.GetString("STR_STRUCTURE_REF_PLANE")} : {_locStringResource.GetString("STR_STRUCTURE_NO_PLANES_GROUNDLESS")}"
                    Report_RefPlaneULine.Item2 = Color.Green
                ElseIf RefPlaneCount = 1 Then
                    ' Upper wins when it is positive; otherwise the lower layer is the single
                    ' plane, e.g. Upper 0 and Lower 5 checks layer 5.
                    Dim SingleRefPlane = If(aStrut.RefPlaneLayerUpper > 0, aStrut.RefPlaneLayerUpper, aStrut.RefPlaneLayerLower)
                    Report_RefPlaneULine.Item1 = $"{_locStringResource.GetString("STR_STRUCTURE_REF_PLANE")} : {SingleRefPlane.ToString} : "

                    ' A reference layer passes if it is a plane layer or a mixed layer; the same
                    ' test is applied to each plane in the two-plane branch.
                    If _CEngineRef.IsPlaneLayer(SingleRefPlane) = False AndAlso _CEngineRef.IsMixedlayer(SingleRefPlane) = False Then
                        Report_RefPlaneULine.Item1 &= $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE_DELTAL4_ONLY")}"
                        Report_RefPlaneULine.Item2 = Color.Red
                        blnThisStructureRefPlanes_Valid = False
                    Else
                        Report_RefPlaneULine.Item1 &= $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                        Report_RefPlaneULine.Item2 = Color.Green
                    End If
                ElseIf RefPlaneCount = 2 Then
                    ' Handle upper check first
                    Report_RefPlaneULine.Item1 = $"{_locStringResource.GetString("STR_STRUCTURE_1ST_REF_PLANE")} : {aStrut.RefPlaneLayerUpper.ToString} : "

                    If _CEngineRef.IsPlaneLayer(aStrut.RefPlaneLayerUpper) = False AndAlso _CEngineRef.IsMixedlayer(aStrut.RefPlaneLayerUpper) = False Then
                        Report_RefPlaneULine.Item1 &= $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE_DELTAL4_ONLY")}"
                        Report_RefPlaneULine.Item2 = Color.Red
                        blnThisStructureRefPlanes_Valid = False
                    Else
                        Report_RefPlaneULine.Item1 &= $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                        Report_RefPlaneULine.Item2 = Color.Green
                    End If
                    ' Handle lower check
                    Report_RefPlaneLLine.Item1 = $"{_locStringResource.GetString("STR_STRUCTURE_2ND_REF_PLANE")} : {aStrut.RefPlaneLayerLower.ToString} : "

                    If _CEngineRef.IsPlaneLayer(aStrut.RefPlaneLayerLower) = False AndAlso _CEngineRef.IsMixedlayer(aStrut.RefPlaneLayerLower) = False Then
                        Report_RefPlaneLLine.Item1 &= $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE_DELTAL4_ONLY")}"
                        Report_RefPlaneLLine.Item2 = Color.Red
                        blnThisStructureRefPlanes_Valid = False
                    Else
                        Report_RefPlaneLLine.Item1 &= $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                        Report_RefPlaneLLine.Item2 = Color.Green
                    End If
                End If
                ' Color section
                If blnThisStructureRefPlanes_Valid = True Then
                    ' Prefixes U+2714 (heavy check mark) followed by U+FE0E, which requests text
                    ' rather than emoji presentation so the line colour applies to the mark.
                    Report_ID_Line.Item1 = Report_ID_Line.Item1.Insert(0, Convert.ToChar(&H2714) & Convert.ToChar(&HFE0E))
                Else
                    Report_ID_Line.Item1 = Report_ID_Line.Item1.Insert(0, Convert.ToChar(&H2716) & Convert.ToChar(&HFE0E))
                    ' Any single failing structure makes the overall result False, without
                    ' stopping the loop.
                    blnOkToContinue = False
                End If

                If blnThisStructureRefPlanes_Valid = True Then
                    Report_ID_Line.Item2 = Color.Green
                    Report_Name_Line.Item2 = Color.Green
                Else
                    Report_ID_Line.Item2 = Color.Red
                    Report_Name_Line.Item2 = Color.Red
                End If


                ' The fixed order gives ID, name, signal layer, main type, upper or only plane,
                ' then lower plane.
                Dim Report_Lines As List(Of (String, Color)) = New List(Of (String, Color))
                Report_Lines.Add(Report_ID_Line)
                Report_Lines.Add(Report_Name_Line)
                Report_Lines.Add(Report_SignalLayer_Line)
                Report_Lines.Add(Report_MainType_Line)
                Report_Lines.Add(Report_RefPlaneULine)
                Report_Lines.Add(Report_RefPlaneLLine)

                For Each Report_Line In Report_Lines
                    ' Skips empty lines: the main-type line is never given text, and the
                    ' lower-plane line is empty unless two planes were set.
                    If Report_Line.Item1 <> "" Then
                        ' Moving the caret to the end with zero length makes the SelectionColor
                        ' apply to the text appended next.
                        _frmValidateStructuresReportDialog.rtxtReport.SelectionStart = _frmValidateStructuresReportDialog.rtxtReport.TextLength
                        _frmValidateStructuresReportDialog.rtxtReport.SelectionLength = 0
                        _frmValidateStructuresReportDialog.rtxtReport.SelectionColor = Report_Line.Item2
                        _frmValidateStructuresReportDialog.rtxtReport.AppendText(Report_Line.Item1 & vbCrLf)

                    End If
                Next
                ' Appends a separator after each reported structure.
                _frmValidateStructuresReportDialog.rtxtReport.AppendText($"_______________________________________________________________________________________________________{vbCrLf}")
            End If
        Next

        ' Grey marks structures the style engine will not generate; listing them has no effect on
        ' the returned result.
        Dim Ungenerated_Colour As Color = Color.FromArgb(90, 90, 90)
        _frmValidateStructuresReportDialog.rtxtReport.SelectionStart = _frmValidateStructuresReportDialog.rtxtReport.TextLength
        _frmValidateStructuresReportDialog.rtxtReport.SelectionLength = 0

        Dim lstIncompatibleStructures As List(Of CUnGeneratedStructure) = New List(Of CUnGeneratedStructure)
        ' The list created just above is replaced by the engine's list, so the Count test relies
        ' on the engine returning a list.
        lstIncompatibleStructures = _CEngineRef.StyleEngine_ATLAS_DELTA_L4_FINAL.GetListOfIncompatibleStructures()
        If lstIncompatibleStructures.Count > 0 Then
            _frmValidateStructuresReportDialog.rtxtReport.SelectionColor = Ungenerated_Colour
            _frmValidateStructuresReportDialog.rtxtReport.AppendText($"Incompatible Structures{vbCrLf}")
            For Each aUnstruct In lstIncompatibleStructures
                _frmValidateStructuresReportDialog.rtxtReport.SelectionColor = Ungenerated_Colour
                _frmValidateStructuresReportDialog.rtxtReport.AppendText($"ID: {aUnstruct.StructureID}, L{aUnstruct.Layer}, {aUnstruct.StructureName}, {aUnstruct.GetUngenerated_Reason()}" & vbCrLf)
            Next
        End If

        ' Pass sets the title through ShowValidationPassed; failure writes a red title with the
        ' cross mark and starts the flash timer.
        If blnOkToContinue = True Then ' not the most efficient way to do it, but easier to follow
            ShowValidationPassed()
        Else
            _frmValidateStructuresReportDialog.lblTitle.Text = Convert.ToChar(&H2716) & Convert.ToChar(&HFE0E) & " " & _locStringResource.GetString("STR_VALIDATION_ALL_STRUCTURES_NOT_OK")
            _frmValidateStructuresReportDialog.lblTitle.ForeColor = Color.Red
            StartFlashTimer()
        End If

        ' Without blnForceOpen the dialog is filled in and titled, but this method does not show
        ' it.
        If blnForceOpen = True Then
            ' Change the StartPosition property for the child form.
            _frmValidateStructuresReportDialog.StartPosition = FormStartPosition.Manual
            ' The manual start position lets the dialog be placed at the point computed by
            ' GetPositionForManualCenterParentForm.
            _frmValidateStructuresReportDialog.Location = GetPositionForManualCenterParentForm()
            _frmValidateStructuresReportDialog.Show()
        End If

        Return blnOkToContinue
    End Function

End Class
