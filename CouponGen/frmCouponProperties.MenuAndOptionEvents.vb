' Menu commands and option controls on the coupon properties form are turned into changes on the
' coupon engine held in _CEngineRef, and the form is then refreshed from it. Restore-defaults
' items ask for confirmation, reset one style's properties and the structure parameters, reload
' every control in FULL mode, call UpdateOnly and mark the engine data as changed. Save and load
' go through file dialogs; loading reads the units first and the rest of the file afterwards.
' Checkbox, radio and combo handlers share one guard: they push form data to the engine only when
' IsOpen is set and _blnCombo_CheckBox_Radio_InitMode is False, using the lighter LITE update. The
' tab strip is owner-drawn, with rotated text for tabs on the left or right edge.
Option Explicit On
Option Strict On
Option Infer Off

Imports CouponEngine.CCouponEngine
Imports Metrics
Imports CouponEngine


Partial Public NotInheritable Class frmCouponProperties
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Shared by all instances and created once, when the class is first used. Assembly.Load throws
	''' if the LocalizationResource assembly cannot be found, which would then surface as a type
	''' initialization failure. GetString looks up the localized warning texts by key.
	''' </summary>
	Private Shared ReadOnly _locStringResource As New System.Resources.ResourceManager("LocalizationResource.CouponEngineStrings", System.Reflection.Assembly.Load("LocalizationResource"))

#Region "Init and Load"
#Region "NonZero Properties"

	''' <summary>
	''' Only a Yes answer resets anything; No and Cancel both leave engine and form untouched. The
	''' engine defaults are set before the FULL reload so the controls show the new values, and
	''' DataHasChanged is set last, after the form has been refreshed.
	''' </summary>
	Private Sub MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV3Only_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV3Only.Click

		Dim msg As New CustomMessageBox(_locStringResource.GetString("STR_CONFIG_RESET_WARNING"), MessageBoxButtons.YesNoCancel)
		If msg.ShowDialog() = Windows.Forms.DialogResult.Yes Then

			' The style constant picks which coupon style's properties are reset. The next line
			' resets the structure parameters for every style choice.
			_CEngineRef.SetDefaultCouponProperties(MConstants_MISC.eCOUPON_PROPERTIES.STYLE_GGB_SET2DIL_REV3_ONLY)
			_CEngineRef.SetDefaultStructureParameters()
			Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
			UpdateOnly()
			_CEngineRef.DataHasChanged = True
		End If
	End Sub

	''' <summary>
	''' Same confirm, reset, reload, UpdateOnly and mark-changed sequence as the other restore
	''' handlers, using the SPP style constant.
	''' </summary>
	Private Sub MenuItem_RestorePropertiesToDefaults_SPP_Only_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem_RestorePropertiesToDefaults_SPP_Only.Click

		Dim msg As New CustomMessageBox(_locStringResource.GetString("STR_CONFIG_RESET_WARNING"), MessageBoxButtons.YesNoCancel)
		If msg.ShowDialog() = Windows.Forms.DialogResult.Yes Then

			_CEngineRef.SetDefaultCouponProperties(MConstants_MISC.eCOUPON_PROPERTIES.STYLE_SPP_ONLY)
			_CEngineRef.SetDefaultStructureParameters()
			Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
			UpdateOnly()
			_CEngineRef.DataHasChanged = True
		End If

	End Sub
	''' <summary>
	''' Same reset sequence as the other restore handlers, using the DELTA L3 style constant.
	''' </summary>
	Private Sub MenuItem_RestorePropertiesToDefaults_DELTA_L3_Only_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem_RestorePropertiesToDefaults_DELTA_L3_Only.Click

		Dim msg As New CustomMessageBox(_locStringResource.GetString("STR_CONFIG_RESET_WARNING"), MessageBoxButtons.YesNoCancel)
		If msg.ShowDialog() = Windows.Forms.DialogResult.Yes Then

			_CEngineRef.SetDefaultCouponProperties(MConstants_MISC.eCOUPON_PROPERTIES.STYLE_DELTA_L3_ONLY)
			_CEngineRef.SetDefaultStructureParameters()
			Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
			UpdateOnly()
			_CEngineRef.DataHasChanged = True
		End If
	End Sub
	''' <summary>
	''' Same reset sequence as the other restore handlers, using the DELTA L4 style constant.
	''' </summary>
	Private Sub MenuItem_RestorePropertiesToDefaults_DELTA_L4_Only_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem_RestorePropertiesToDefaults_DELTA_L4_Only.Click

		Dim msg As New CustomMessageBox(_locStringResource.GetString("STR_CONFIG_RESET_WARNING"), MessageBoxButtons.YesNoCancel)
		If msg.ShowDialog() = Windows.Forms.DialogResult.Yes Then

			_CEngineRef.SetDefaultCouponProperties(MConstants_MISC.eCOUPON_PROPERTIES.STYLE_DELTA_L4_ONLY)
			_CEngineRef.SetDefaultStructureParameters()
			Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
			UpdateOnly()
			_CEngineRef.DataHasChanged = True
		End If
	End Sub

	''' <summary>
	''' Same reset sequence as the other restore handlers, using the Ingun style constant.
	''' </summary>
	Private Sub MenuItem_RestorePropertiesToDefaults_IngunOnly_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem_RestorePropertiesToDefaults_IngunOnly.Click

		Dim msg As New CustomMessageBox(_locStringResource.GetString("STR_CONFIG_RESET_WARNING"), MessageBoxButtons.YesNoCancel)
		If msg.ShowDialog() = Windows.Forms.DialogResult.Yes Then

			_CEngineRef.SetDefaultCouponProperties(MConstants_MISC.eCOUPON_PROPERTIES.STYLE_INGUN_ONLY)
			_CEngineRef.SetDefaultStructureParameters()
			Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
			UpdateOnly()
			_CEngineRef.DataHasChanged = True
		End If

	End Sub

	''' <summary>
	''' The dialog result is not checked. A new SaveFileDialog starts with an empty FileName, so
	''' cancelling leaves the length at zero and nothing is written.
	''' </summary>
	Private Sub MenuItem_SaveConfigToFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem_SaveConfigToFile.Click

		Dim dlgSaveF As New SaveFileDialog
		dlgSaveF.InitialDirectory = Application.StartupPath
		dlgSaveF.Filter = "*.ccg | *.CCG"
		dlgSaveF.ShowDialog()

		If dlgSaveF.FileName.Length > 0 Then
			SaveConfig(dlgSaveF.FileName)
		End If
	End Sub
	''' <summary>
	''' The open dialog is shown first and the import warning second. The file is read only when the
	''' warning is answered Yes and a file name was chosen.
	''' </summary>
	Private Sub MenuItem_LoadConfigFromFile_Click(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem_LoadConfigFromFile.Click
		Dim dlgOpenF As New OpenFileDialog
		dlgOpenF.InitialDirectory = Application.StartupPath
		dlgOpenF.Filter = "*.ccg | *.CCG"
		dlgOpenF.ShowDialog()

		'This is a stopgap solution caused by changes in the config file which are not backwards compatible...
		Dim SplitText() As String = Split(_locStringResource.GetString("STR_CONFIG_IMPORT_WARNING"), ".")
		' The warning resource is cut at every period, and each non-empty piece is trimmed and
		' followed by two line breaks, so each sentence becomes its own paragraph without its
		' period. For example, "A. B." splits into "A", " B" and "", which gives "A", blank line,
		' "B", blank line.
		Dim Txt As String = ""
		For Each s As String In SplitText
			' Skips the empty piece left after a trailing period, or between two periods in a row.
			If s <> "" Then
				Txt += Trim(s) & vbNewLine & vbNewLine
			End If
		Next
		Dim msg As New CustomMessageBox(Txt, MessageBoxButtons.YesNoCancel)

		If msg.ShowDialog() = Windows.Forms.DialogResult.Yes Then
			If dlgOpenF.FileName.Length > 0 Then

				' Reads only the unit setting from the file and applies it to the engine before
				' the full read. The form is reloaded after the unit change and again after
				' ReadConfigPropertiesFile, so the controls end up holding the file's values.
				_CEngineRef.Units = _CEngineRef.CheckConfigPropertiesFile_Units(dlgOpenF.FileName)
				Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
				_CEngineRef.ReadConfigPropertiesFile(dlgOpenF.FileName)
				Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
				' Marks the engine data as changed once the second reload is complete.
				_CEngineRef.DataHasChanged = True
			End If
		End If

	End Sub

	''' <summary>
	''' Pad-shape changes go to the engine only outside init mode, so values set while the form is
	''' being filled do not trigger saves.
	''' </summary>
	Private Sub ComboBox_ThievingPadShape_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ComboBox_ThievingPadShape.SelectedIndexChanged
		' This guard is shared by most handlers below. Events raised before IsOpen is set, or
		' while _blnCombo_CheckBox_Radio_InitMode is True, change nothing in the engine.
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then
			' Single-option changes use LITE, while the menu resets in this class reload with
			' FULL.
			Save_FormData_And_Update(eUPDATE_MODE.LITE)
		End If
	End Sub

	''' <summary>
	''' DoEvents lets the wait cursor appear before the work starts.
	''' </summary>
	Private Sub chk_ApplyCopperThieving_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_ApplyCopperThieving.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()

		' The thieving detail controls and their labels are enabled or disabled outside the guard,
		' so they follow the checkbox even while the form is being initialized.
		If chk_ApplyCopperThieving.Checked = False Then
			RadioButton_CopperThieving_Apply_All_Layers.Enabled = False
			RadioButton_CopperThieving_Apply_Surface_Layers_Only.Enabled = False
			chk_CopperThievingAlternatingPattern.Enabled = False
			ComboBox_ThievingPadShape.Enabled = False
			txtCopperThievingPadSize.Enabled = False
			txtCopperThievingSpacing.Enabled = False
			txtCopperThievingMinClearance.Enabled = False
			lblCopperThievingPadSize.Enabled = False
			lblCopperThievingSpacing.Enabled = False
			lblCopperThievingMinClearance.Enabled = False
			lblCopperThievingPadShape.Enabled = False
		Else
			RadioButton_CopperThieving_Apply_All_Layers.Enabled = True
			RadioButton_CopperThieving_Apply_Surface_Layers_Only.Enabled = True
			chk_CopperThievingAlternatingPattern.Enabled = True
			ComboBox_ThievingPadShape.Enabled = True
			txtCopperThievingPadSize.Enabled = True
			txtCopperThievingSpacing.Enabled = True
			txtCopperThievingMinClearance.Enabled = True
			lblCopperThievingPadSize.Enabled = True
			lblCopperThievingSpacing.Enabled = True
			lblCopperThievingMinClearance.Enabled = True
			lblCopperThievingPadShape.Enabled = True
		End If

		' The save runs after the enable states have been updated, and only when the guard allows
		' it.
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Restores the cursor after the save and pumps messages again so it repaints.
	''' </summary>
	Private Sub chk_CopperThievingAlternatingPattern_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_CopperThievingAlternatingPattern.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default : Application.DoEvents()
	End Sub


	''' <summary>
	''' Plain pass-through: a change outside init mode is saved with a LITE update.
	''' </summary>
	Private Sub chk_Style4_LaunchPadsAtBothEnds_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style4_LaunchPadsAtBothEnds.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub
	Private Sub chk_Style4_UseGuardRails_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style4_UseGuardRails.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub

	''' <summary>
	''' Same pass-through save as the neighbouring style checkboxes.
	''' </summary>
	Private Sub chk_Style_SMA1_Intermediate_SignalPads_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style_SMA1_Intermediate_SignalPads.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub
	Private Sub chk_Style_SMA2_Intermediate_SignalPads_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style_SMA2_Intermediate_SignalPads.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub
	Private Sub chk_Style_RIE_ZigZag_Routing_toggle_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style_RIE_ZigZag_Routing_toggle.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub

	''' <summary>
	''' Auto width disables the manual width box. This is done outside the guard, so the box tracks
	''' the checkbox during loading as well.
	''' </summary>
	Private Sub chk_Style1_CouponAutoWidth_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style1_CouponAutoWidth.CheckedChanged
		If chk_Style1_CouponAutoWidth.Checked = True Then
			txtStyle1_CouponWidth.Enabled = False
		Else
			txtStyle1_CouponWidth.Enabled = True
		End If

		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub

	''' <summary>
	''' Unlike the auto-width handlers, the dependent "relevant structs only" checkbox is enabled
	''' here only inside the guard. During init mode its enabled state is left as it was. The save
	''' runs before the toggle.
	''' </summary>
	Private Sub chk_Style1_ShowTextOnInnerLayers_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style1_ShowTextOnInnerLayers.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then
			Save_FormData_And_Update(eUPDATE_MODE.LITE)
			If chk_Style1_ShowTextOnInnerLayers.Checked = True Then
				chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly.Enabled = True
			Else
				chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly.Enabled = False
			End If
		End If
	End Sub
	''' <summary>
	''' Pass-through save for the dependent inner-layer option.
	''' </summary>
	Private Sub chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub

	''' <summary>
	''' Same auto-width pattern as Style 1: the width box is disabled while auto width is checked.
	''' </summary>
	Private Sub chk_Style2_3_CouponAutoWidth_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style2_3_CouponAutoWidth.CheckedChanged
		If chk_Style2_3_CouponAutoWidth.Checked = True Then
			txtStyle2_3_CouponWidth.Enabled = False
		Else
			txtStyle2_3_CouponWidth.Enabled = True
		End If

		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub
	''' <summary>
	''' Pass-through save for the placement pattern option.
	''' </summary>
	Private Sub chk_Style2_3_StructPlacementPattern_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style2_3_StructPlacementPattern.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub

	''' <summary>
	''' Same pattern as the Style 1 inner-layer text handler: save first, then enable the dependent
	''' checkbox, and only outside init mode.
	''' </summary>
	Private Sub chk_Style2_3_ShowTextOnInnerLayers_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style2_3_ShowTextOnInnerLayers.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then
			Save_FormData_And_Update(eUPDATE_MODE.LITE)
			If chk_Style2_3_ShowTextOnInnerLayers.Checked = True Then
				chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly.Enabled = True
			Else
				chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly.Enabled = False
			End If
		End If
	End Sub
	Private Sub chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub

	''' <summary>
	''' Auto width for Style 4, with the width box toggled outside the guard.
	''' </summary>
	Private Sub chk_Style4_CouponAutoWidth_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style4_CouponAutoWidth.CheckedChanged
		If chk_Style4_CouponAutoWidth.Checked = True Then
			txtStyle4_CouponWidth.Enabled = False
		Else
			txtStyle4_CouponWidth.Enabled = True
		End If

		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub
	''' <summary>
	''' Same save-then-toggle pattern as the other inner-layer text handlers, here for Style 1M.
	''' </summary>
	Private Sub chk_Style1M_ShowTextOnInnerLayers_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style1M_ShowTextOnInnerLayers.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then
			Save_FormData_And_Update(eUPDATE_MODE.LITE)
			If chk_Style1M_ShowTextOnInnerLayers.Checked = True Then
				chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly.Enabled = True
			Else
				chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly.Enabled = False
			End If
		End If
	End Sub
	Private Sub chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly.CheckedChanged
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub

	''' <summary>
	''' Auto width for SMA1, same pattern as the other styles.
	''' </summary>
	Private Sub chk_Style_SMA1_CouponAutoWidth_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style_SMA1_CouponAutoWidth.CheckedChanged
		If chk_Style_SMA1_CouponAutoWidth.Checked = True Then
			txtStyle_SMA1_CouponWidth.Enabled = False
		Else
			txtStyle_SMA1_CouponWidth.Enabled = True
		End If

		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub

	''' <summary>
	''' Auto width for SMA2, same pattern as the other styles.
	''' </summary>
	Private Sub chk_Style_SMA2_CouponAutoWidth_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style_SMA2_CouponAutoWidth.CheckedChanged
		If chk_Style_SMA2_CouponAutoWidth.Checked = True Then
			txtStyle_SMA2_CouponWidth.Enabled = False
		Else
			txtStyle_SMA2_CouponWidth.Enabled = True
		End If

		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub
	''' <summary>
	''' Auto width for RIE, same pattern as the other styles.
	''' </summary>
	Private Sub chk_Style_RIE_CouponAutoWidth_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chk_Style_RIE_CouponAutoWidth.CheckedChanged
		If chk_Style_RIE_CouponAutoWidth.Checked = True Then
			txtStyle_RIE_CouponWidth.Enabled = False
		Else
			txtStyle_RIE_CouponWidth.Enabled = True
		End If

		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub

	''' <summary>
	''' The inline flag is written to the engine directly before its mode-specific default is
	''' applied. Inline mode resets the first structure offset and shows its X and Y; otherwise the
	''' coupon length is reset and shown. Both branches fill the text boxes before
	''' Save_FormData_And_Update, so that call sees the new defaults in the form.
	''' </summary>
	Private Sub chk_Style_ATLAS_GGB_SET2DIL_REV3_Mode_InLine_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine.CheckedChanged

		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then

			If chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine.Checked = True Then

				_CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline = True
				_CEngineRef.SetDefault_GGB_SET2DIL_REV3_FirstStructureOffset_InLineMode()

				txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX.Text = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.X.ToString
				txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY.Text = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y.ToString

				' Unchecking dual launch raises its CheckedChanged only if it was checked. That
				' handler then saves once more, without its note, because the box is now
				' unchecked.
				chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.Checked = False
				chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.Enabled = False
			Else
				_CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline = False
				_CEngineRef.SetDefault_GGB_SET2DIL_REV3_CouponLength_Non_InLineMode()
				txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length.Text = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length.ToString

				' Dual launch is unchecked and disabled in this branch as well, so both modes
				' leave it off and locked.
				chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.Checked = False
				chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.Enabled = False
			End If


			Save_FormData_And_Update(eUPDATE_MODE.LITE)
			' Refits the view after the offset or length change has been applied.
			_gfxSurface.ZoomExtents()

		End If
	End Sub

	''' <summary>
	''' The note is shown only when the box becomes checked. The save runs on both check and
	''' uncheck, as long as the guard allows it.
	''' </summary>
	Private Sub chk_Style_ATLAS_GGB_SET2DIL_REV3_Mode_DualLaunch_CheckedChanged(sender As Object, e As EventArgs) Handles chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.CheckedChanged
		Dim TextLine As String
		Dim msg As CustomMessageBox
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then
			If chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.Checked = True Then
				TextLine = ""
				' The fixed note has three parts, A to C, each ending with line breaks. It is
				' built inline rather than taken from the resource strings.
				TextLine = TextLine + "Note: " + vbNewLine + vbNewLine
				TextLine = TextLine + "A) It maybe necessary to increase the spacing between " & _
									  "structures since not all structures and their tracks will end at the same point which " & _
									  "can lead to Launch elements clashing." + vbNewLine + vbNewLine
				TextLine = TextLine + "B) In this mode the test-trace has no loop-back, therefore it maybe " & _
						  "necessary to increase the test-trace length to twice the length of what it would be." + vbNewLine + vbNewLine
				TextLine = TextLine + "C) Because of (B), it will be necessary to increase the coupon length to " & _
									  "accomodate the increased test trace length." + vbNewLine

				msg = New CustomMessageBox(TextLine, MessageBoxButtons.OK)
				msg.ShowDialog()

			End If
			Save_FormData_And_Update(eUPDATE_MODE.LITE)
		End If
	End Sub

#End Region
#Region "Text Tab"

	''' <summary>
	''' Text-tab options follow the wait-cursor pattern: show the busy cursor, save if the guard
	''' allows, then restore the default cursor.
	''' </summary>
	Private Sub chkDisplayImpedanceTolerance_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkDisplayImpedanceTolerance.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Same wait-cursor and guarded save as the impedance tolerance option.
	''' </summary>
	Private Sub chkGenerateAllTextOnUpperSurfaceLayer_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkGenerateAllTextOnUpperSurfaceLayer.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Same pattern, for the lower surface layer text option.
	''' </summary>
	Private Sub chkGenerateAllTextOnLowerSurfaceLayer_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkGenerateAllTextOnLowerSurfaceLayer.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub

#End Region
#Region "Ingun Tab"
	''' <summary>
	''' Ingun display options use the same wait-cursor and guarded save pattern.
	''' </summary>
	Private Sub CheckBox_Style_Ingun_Show_Impedance_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox_Style_Ingun_Show_Impedance.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Same pattern, for the tolerance display option.
	''' </summary>
	Private Sub CheckBox_Style_Ingun_Show_Tolerance_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox_Style_Ingun_Show_Tolerance.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Switching between radio buttons in a group raises CheckedChanged on both the button losing
	''' and the button gaining the check, so one switch can cause two saves.
	''' </summary>
	Private Sub RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Same guarded save as the other sequence-indicator buttons.
	''' </summary>
	Private Sub RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Same guarded save as the other sequence-indicator buttons.
	''' </summary>
	Private Sub RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub

#End Region

	''' <summary>
	''' Text render mode radios save on each CheckedChanged event, behind the wait cursor.
	''' </summary>
	Private Sub RadioButton_TextRenderMode_Copper_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton_TextRenderMode_Copper.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub
	''' <summary>
	''' Same pattern as the copper render mode button.
	''' </summary>
	Private Sub RadioButton_TextRenderMode_Ident_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton_TextRenderMode_Ident.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default
	End Sub

	''' <summary>
	''' Without a Handles clause, this runs only for events it has been attached to with AddHandler.
	''' </summary>
	Private Sub RadioButton_SET2DIL_Mode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub
	''' <summary>
	''' Same guarded LITE save, and also declared without a Handles clause.
	''' </summary>
	Private Sub RadioButton_SDD21_Mode_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub
	''' <summary>
	''' Same guarded LITE save, and also declared without a Handles clause.
	''' </summary>
	Private Sub RadioButton_RefStructures_TopLayerOnly_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub
	''' <summary>
	''' Same guarded LITE save, and also declared without a Handles clause.
	''' </summary>
	Private Sub RadioButton_RefStructures_AllLayers_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs)
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
	End Sub

	''' <summary>
	''' These radios stay enabled only while copper thieving is checked, as set in
	''' chk_ApplyCopperThieving_CheckedChanged.
	''' </summary>
	Private Sub RadioButton_CopperThieving_Apply_All_Layers_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton_CopperThieving_Apply_All_Layers.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default : Application.DoEvents()
	End Sub
	''' <summary>
	''' Same pattern as the all-layers button, including the extra DoEvents after restoring the
	''' cursor.
	''' </summary>
	Private Sub RadioButton_CopperThieving_Apply_Surface_Layers_Only_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton_CopperThieving_Apply_Surface_Layers_Only.CheckedChanged
		Cursor = Cursors.WaitCursor : Application.DoEvents()
		If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
		Cursor = Cursors.Default : Application.DoEvents()
	End Sub

	''' <summary>
	''' Paints one tab per call; e.Index selects the page and its rectangle.
	''' </summary>
	Private Sub TabControl_Properties_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles TabControl_Properties.DrawItem
		'Get the item from the collection. 
		Dim _TabPage As TabPage = TabControl_Properties.TabPages(e.Index)

		'Get the real bounds for the tab rectangle. 
		Dim TabBounds As Rectangle = TabControl_Properties.GetTabRect(e.Index)

		' New brushes are made on each paint and disposed at the end of the method.
		Dim BackBrush As New SolidBrush(SystemColors.Control)
		Dim TextBrush As New SolidBrush(SystemColors.ControlText)

		' Centres the text both horizontally and vertically inside TabBounds.
		Dim _StringFlags As New StringFormat()
		_StringFlags.Alignment = StringAlignment.Center
		_StringFlags.LineAlignment = StringAlignment.Center

		' The Selected flag is tested with a bit mask, because e.State can carry other flags at
		' the same time.
		If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
			'Draw a different background color for the selected tab. 
			BackBrush.Color = Color.DarkSlateGray
			' The selected tab is grown by 2 pixels on every side, so it looks raised against its
			' neighbours.
			TextBrush.Color = Color.White
			TabBounds.Inflate(2, 2)
		End If

		' For side tabs, the drawing is moved to the tab centre and rotated, 270 degrees on the
		' left and 90 on the right, so the text runs along the tab.
		If TabControl_Properties.Alignment = TabAlignment.Left OrElse TabControl_Properties.Alignment = TabAlignment.Right Then
			Dim RotateAngle As Single = 90
			If TabControl_Properties.Alignment = TabAlignment.Left Then RotateAngle = 270
			' Integer division finds the centre. For a tab at (0,0) that is 30 wide and 100 tall,
			' the centre is (15,50) and the rebuilt rectangle is (-50,-15,100,30).
			Dim cp As New PointF(TabBounds.Left + (TabBounds.Width \ 2), TabBounds.Top + (TabBounds.Height \ 2))
			e.Graphics.TranslateTransform(cp.X, cp.Y)
			e.Graphics.RotateTransform(RotateAngle)
			' Width and height are swapped and the rectangle is centred on the new origin, so it
			' covers the same area in the rotated space.
			TabBounds = New Rectangle(-(TabBounds.Height \ 2), -(TabBounds.Width \ 2), TabBounds.Height, TabBounds.Width)
		End If

		'Draw string. Center the text.
		e.Graphics.FillRectangle(BackBrush, TabBounds)
		' In rotated mode, both the fill and the text are drawn in the rotated space.
		e.Graphics.DrawString(_TabPage.Text, e.Font, TextBrush, TabBounds, _StringFlags)
		' Clears the transform so the rotation does not carry over to later drawing on the same
		' Graphics.
		e.Graphics.ResetTransform()

		'Dispose brushes
		BackBrush.Dispose()
		TextBrush.Dispose()
		' Processes pending window messages after each tab is painted.
		Application.DoEvents()
	End Sub
#End Region
End Class
