' Event handlers for a coupon-design main form that turn toolbar, menu and context-menu clicks
' into calls on the coupon engine, stack-up data and graphics surface. Each coupon-style handler
' runs the same sequence: offer to re-enable every structure when the style changes, prepare loss
' parameters for loss styles, generate, zoom to fit, set the mixed-layer menu state, reload the
' stack grid and revalidate. Export handlers check that both stack layers and signal pads exist,
' then validate, and ask before exporting a coupon that fails validation. Debug handlers dump
' engine lists into a read-only dialog, and the structure context-menu handlers edit the grid
' selection and mark the project as changed.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Resources
Imports System.Drawing.Printing

Imports CouponEngine
Imports CouponEngine.CCouponEngine
Imports CouponEngine.MConstants_MISC

Imports ControlledImpedanceStructures

Imports StackLayerData

Imports ApplicationSettings

Imports Metrics.CUnits
Imports StringTools
Imports System.ComponentModel
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


    'Coupon Generation Engine


    'Coupon Impedance Test Structures - Global Settings


    'Coupon Stackup Data Container

    'License Object

    'Registry App Settings Object

    'resource manager used for multilanguage support


    '--------------------------------------------------------------------------------------
    '              MENU CONTROLS
    '--------------------------------------------------------------------------------------

#Region "TOOLBAR AND MENUITEMS DELEGATES"


    ''' <summary>
    ''' Builds the coupon in the RIE style. The style check must come first because it compares the
    ''' style still recorded on the engine with the target. Generation and redraw follow, then grid
    ''' reload and validation so the panels match the new geometry.
    ''' </summary>
    Private Sub ToolStripButton_Generate_Style_RIE_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Generate_Style_RIE.Click, MenuItem_Tools_GenerateCoupon_Style_RIE.Click

        ' Only prompts when a different style was already in use; choosing Yes turns every
        ' structure back on so the new style starts from the full set.
        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE_RIE)

        ' The wait cursor is set and DoEvents is pumped so the cursor actually changes on screen
        ' before generation blocks the UI thread.
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        Generate_Coupon_Style_RIE()
        UpdatePropertiesFormTab_StyleUsed()

        ' New geometry can have different bounds, so the view is refitted before the user sees it.
        _graphicsSurface.ZoomExtents()

        Me.Cursor = Cursors.Default

        ' Passing True re-enables the mixed-layer menu items that the Delta L4 handler turns off.
        ToggleMixedLayerProcessingMenuItems(True)

        LoadStackInDataGrid()
        ' The validation result is ignored here; the call runs only for whatever feedback it gives
        ' on the current structures and layers.
        ValidateStructuresAndLayers(False)


    End Sub

    ''' <summary>
    ''' Builds the coupon in the Ingun style, using the same sequence as the RIE handler: style
    ''' check, generate, refit, restore mixed-layer menus, reload grid, validate.
    ''' </summary>
    Private Sub ToolStripButton_Generate_Style_Ingun_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Generate_Style_Ingun.Click, MenuItem_Tools_GenerateCoupon_Style_Ingun.Click

        ' Compares against the style in effect before this click, so it has to run before
        ' generation.
        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE_INGUN)

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' Style-specific layout; the launch-priority debug output further down works only when
        ' this style is current.
        Generate_Coupon_Style_Ingun()
        UpdatePropertiesFormTab_StyleUsed()

        _graphicsSurface.ZoomExtents()

        Me.Cursor = Cursors.Default

        ToggleMixedLayerProcessingMenuItems(True)

        LoadStackInDataGrid()
        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False)
    End Sub

    ''' <summary>
    ''' Builds the SET2DIL loss-coupon style. Loss parameter defaults must be in place for the
    ''' structures in use before generation reads them, so they are set before the loss warning and
    ''' the build.
    ''' </summary>
    Private Sub ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3.Click, MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3.Click

        ' Runs before the loss defaults are applied, so enabling all structures on Yes means those
        ' newly enabled structures also receive defaults in the next call.
        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3)

        'Need to add the SET2DIL loss param setup structure when switching to SET2DIL core material

        Dim CurrentUnits As eUNITS = _CEngineRef.Units

        'Set Up IL Loss Parameters
        _CEngineRef.ImpStructuresRef.Set_SET2DIL_LossParam_Defaults_ForCurrentlyUsedStructures(_CEngineRef.GetUnitsConversionFactor(CurrentUnits))

        ' False lets the user's saved preference decide whether the warning appears; export
        ' handlers pass True to force it.
        DisplayLossMessage(False)

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' Generation comes after the loss defaults and the warning, so it works on the updated
        ' structure parameters.
        Generate_Coupon_Style_ATLAS_GGB_SET2DIL_REV3()
        UpdatePropertiesFormTab_StyleUsed()

        _graphicsSurface.ZoomExtents()

        Me.Cursor = Cursors.Default

        ToggleMixedLayerProcessingMenuItems(True)

        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False)
    End Sub

    ''' <summary>
    ''' Builds the Delta L3 loss-coupon style. It seeds Delta L loss parameters with the factor for
    ''' the current units, shows the optional loss warning, then generates and refreshes like the
    ''' other styles.
    ''' </summary>
    Private Sub ToolStripButton_Generate_Style_ATLAS_DELTA_L3_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Generate_Style_ATLAS_DELTA_L3.Click, MenuItem_Tools_GenerateCoupon_StyleDeltaL3.Click

        ' Runs before the Delta L defaults are applied, so any structures re-enabled here are
        ' included when those defaults are set.
        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE_ATLAS_DELTA_L3)

        'Need to add the DELTA_L loss param setup structure when switching to DELTA_L core material
        Dim CurrentUnits As eUNITS = _CEngineRef.Units

        'Set Up DELTA_L Loss Parameters
        _CEngineRef.ImpStructuresRef.Set_DELTA_L_LossParam_Defaults_ForCurrentlyUsedStructures(_CEngineRef.GetUnitsConversionFactor(CurrentUnits))

        ' Shown only if the stored preference allows it, because the argument is False.
        DisplayLossMessage(False)

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' The engine now holds the Delta L defaults seeded just above, so the build uses them.
        Generate_Coupon_Style_ATLAS_DELTA_L3()
        UpdatePropertiesFormTab_StyleUsed()

        _graphicsSurface.ZoomExtents()

        Me.Cursor = Cursors.Default

        ToggleMixedLayerProcessingMenuItems(True)

        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False)
    End Sub

    ''' <summary>
    ''' Builds the Delta L4 final style. It shares the Delta L loss setup with L3 but also forces
    ''' every layer into mixed mode before generation and leaves the mixed-layer menu items disabled
    ''' afterwards.
    ''' </summary>
    Private Sub ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL.Click, MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL.Click

        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL)

        'Need to add the DELTA_L for ML loss param setup structure when switching to DELTA_L-ML core material
        Dim CurrentUnits As eUNITS = _CEngineRef.Units

        'Set Up DELTA_L Loss Parameters
        _CEngineRef.ImpStructuresRef.Set_DELTA_L_LossParam_Defaults_ForCurrentlyUsedStructures(_CEngineRef.GetUnitsConversionFactor(CurrentUnits))

        ' Optional warning driven by the saved preference.
        DisplayLossMessage(False)

        'set to mixed only -> not allowed to be set to single mixed layer
        SwitchAllLayersToMixed_Style1M_and_DeltaL4()

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' Layers have already been switched to mixed mode, so generation sees only mixed layers.
        Generate_Coupon_Style_ATLAS_DELTA_L4_FINAL()
        UpdatePropertiesFormTab_StyleUsed()

        _graphicsSurface.ZoomExtents()

        Me.Cursor = Cursors.Default

        ' False keeps the user from switching layers back out of mixed mode while this style is
        ' active; every other style handler passes True and undoes this.
        ToggleMixedLayerProcessingMenuItems(False)

        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False)
    End Sub

    ''' <summary>
    ''' Builds the SPP style. It shows the optional loss warning but, unlike the SET2DIL and Delta L
    ''' handlers, sets up no loss parameter defaults first.
    ''' </summary>
    Private Sub ToolStripButton_Generate_Style_ATLAS_SPP_Click(sender As Object, e As EventArgs) Handles ToolStripButton_Generate_Style_ATLAS_SPP.Click, MenuItem_Tools_GenerateCoupon_StyleSPP.Click

        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE_ATLAS_SPP)

        ' Preference-driven loss warning, as in the other loss styles.
        DisplayLossMessage(False)

        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents()

        ' Layout uses the structures as they stand after the optional re-enable prompt.
        Generate_Coupon_Style_ATLAS_SPP()
        UpdatePropertiesFormTab_StyleUsed()

        _graphicsSurface.ZoomExtents()

        Me.Cursor = Cursors.Default

        ToggleMixedLayerProcessingMenuItems(True)

        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False)

    End Sub

    ''' <summary>
    ''' Asks whether to re-enable every structure when the coupon is about to switch from one style
    ''' to another. Nothing is asked on the first generation (style NONE) or when the same style is
    ''' regenerated. Only Yes changes anything: No and Cancel both leave structures untouched, and
    ''' the caller goes on with generation either way.
    ''' </summary>
    Private Sub AskToEnableAllStructuresBeforeSwitchingStyles(targetStyle As eCOUPONSTYLE)
        If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.NONE AndAlso _CEngineRef.Current_Coupon_Style_Used <> targetStyle Then
            ' The prompt text comes from the localized resources, so it follows the chosen
            ' interface language.
            Dim DlgEnableAllStucts As CustomMessageBox = New CustomMessageBox(_locStringResource.GetString("STR_SWITCH_STYLE_ENABLE_ALL_STRUCTS"), MessageBoxButtons.YesNoCancel)
            Dim AskToEnableAll As DialogResult = DlgEnableAllStucts.ShowDialog()
            Select Case AskToEnableAll
                Case Windows.Forms.DialogResult.Yes
                    ' True is passed to the engine when the user accepts, so structures disabled
                    ' under the old style are enabled again before the new style is built.
                    _CEngineRef.EnableAllStructures(True)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Shows the loss-coupon warning dialog. When blnForceOn is True the dialog always appears,
    ''' with its checkbox hidden. Otherwise it appears only if the saved setting allows it.
    ''' </summary>
    Private Sub DisplayLossMessage(blnForceOn As Boolean)
        'Check for Values Set by User -> No Need for Message IF Set for Energy Completely - per user
        Dim strDisplayLossMessage As String
        ' The setting is kept as text, so it is parsed by hand below instead of being trusted to
        ' convert.
        strDisplayLossMessage = _regApplicationSettings.GetAppSettingValue("Display_Loss_Coupons_Message")
        ' Upper-casing makes the match case-insensitive, so "false", "False" and "FALSE" all end
        ' up as "FALSE".
        strDisplayLossMessage = strDisplayLossMessage.ToUpper

        ' Defaults to showing the message, so a missing or unrecognised setting still shows the
        ' warning.
        Dim blnMsgValue As Boolean = True

        ' Only the two exact words are converted. Any other text, such as "0" or "no", would not
        ' be recognised by this test and leaves the default of True.
        If strDisplayLossMessage = "FALSE" OrElse strDisplayLossMessage = "TRUE" Then

            ' Example: a stored "false" becomes "FALSE" above and CBool gives False, so the
            ' non-forced path skips the dialog.
            blnMsgValue = CBool(strDisplayLossMessage)

        End If

        ' Forced path used by the Gerber exports: the saved preference is ignored.
        If blnForceOn = True Then

            Dim dlg As frmLossCouponsWarningMessage = New frmLossCouponsWarningMessage()
            ' Hiding the checkbox stops the user from changing the stored preference from this
            ' forced display.
            dlg.hideCHeckbox()
            dlg.ShowInTaskbar = True
            dlg.StartPosition = FormStartPosition.CenterParent
            dlg.ShowDialog()
        Else
            ' Non-forced path used after style generation; the checkbox stays visible so the
            ' preference can be changed from here.
            If blnMsgValue = True Then

                Dim dlg As frmLossCouponsWarningMessage = New frmLossCouponsWarningMessage()
                dlg.ShowInTaskbar = True
                dlg.StartPosition = FormStartPosition.CenterParent
                dlg.ShowDialog()
            End If
        End If


    End Sub


    ''' <summary>
    ''' The toolbar Open button and the File &gt; Open menu item share this helper, so both open
    ''' files the same way.
    ''' </summary>
    Private Sub ToolStripButton_OpenFile_Click(sender As Object, e As EventArgs) Handles ToolStripButton_OpenFile.Click
        OpenFile_With_OpenDialog()
    End Sub

    ''' <summary>
    ''' Shares the save helper with the File &gt; Save menu item.
    ''' </summary>
    Private Sub ToolStripButton_SaveFile_Click(sender As Object, e As EventArgs) Handles ToolStripButton_SaveFile.Click
        SaveFile_FromMenu_And_Toolbar_Button()
    End Sub

    ''' <summary>
    ''' Starts a new coupon project; any save prompt or reset is left to the helper.
    ''' </summary>
    Private Sub MenuItem_File_NewCoupon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_File_NewCoupon.Click
        NewCouponProject()
    End Sub

    ''' <summary>
    ''' Same routine as the toolbar Open button.
    ''' </summary>
    Private Sub MenuItem_File_OpenCouponFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_File_OpenCouponFile.Click
        OpenFile_With_OpenDialog()
    End Sub

    ''' <summary>
    ''' Same routine as the toolbar Save button.
    ''' </summary>
    Private Sub MenuItem_File_SaveCouponFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_File_SaveCouponFile.Click
        SaveFile_FromMenu_And_Toolbar_Button()
    End Sub

    ''' <summary>
    ''' Always asks for a new file name instead of reusing the current one.
    ''' </summary>
    Private Sub MenuItem_File_SaveCouponFile_As_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_File_SaveCouponFile_As.Click
        SaveCouponFileAs()
    End Sub

    ''' <summary>
    ''' Imports stack-up data from an XML file into a freshly reset project. The licence gate runs
    ''' first, then unsaved work is offered for saving, and only then is the project cleared.
    ''' </summary>
    Private Sub MenuItem_File_Import_InStackCouponFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_File_Import_InStackCouponFile.Click

        If Licence_Authorised() = True Then

            ' The save prompt must come before InitialiseNewProject, otherwise unsaved edits would
            ' be cleared before the user could keep them.
            CheckDataIsDirty_And_Save()

            ' The reset happens before the file dialog, so cancelling the dialog still leaves the
            ' new empty project in place.
            Call InitialiseNewProject()
            ' The dialog object is shared, so its extension, path check and filter are set on
            ' every use to restrict it to XML files.
            _dlgOpenFile.DefaultExt = "XML"
            _dlgOpenFile.CheckPathExists = True
            _dlgOpenFile.Filter = "XML Files (*XML)|*XML"
            If (_dlgOpenFile.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                ImportInStackFile(_dlgOpenFile.FileName)
                ' Imported data has not been saved yet, so the project is flagged as changed and
                ' will prompt for a save later.
                _CEngineRef.DataHasChanged = True
            End If
        End If


    End Sub

    Private Sub MenuItem_File_Import_SpeedStack_Data_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_File_Import_SpeedStack_Data.Click
        ' The import logic, including any checks, lives in the helper.
        Import_SpeedStack_Data()
    End Sub

    ''' <summary>
    ''' Gerber export, variant A. Loss-style coupons always show the loss warning first. Export then
    ''' needs at least one stack layer and one signal pad, and a coupon that fails validation is
    ''' exported only if the user confirms.
    ''' </summary>
    Private Sub MenuItem_File_Export_GerberRS274X_A_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_File_Export_GerberRS274X_A.Click

        ' Loss styles get the warning every time, whatever the user's saved preference.
        If IsLossCouponStyle() = True Then
            DisplayLossMessage(True)
        End If

        ' Both counts must be above zero; for example, a stack with 8 layers but no signal pads
        ' counts as having nothing to export. Because And does not short-circuit, both counts are
        ' always read.
        If _stackUpData.LayersList.Count > 0 And _CEngineRef.SignalPadList.Count > 0 Then

            ' Validation with False feeds the decision: a valid coupon exports straight away, an
            ' invalid one goes to the confirmation dialog.
            If ValidateStructuresAndLayers(False) = True Then
                ExportToGerber_A()
            Else
                ' A Yes/No localized prompt; only Yes exports the failing coupon.
                Dim dlg As CustomMessageBox = New CustomMessageBox(_locStringResource.GetString("STR_EXPORT_BAD_COUPON"), MessageBoxButtons.YesNo)
                Dim ResultsBadCoupon As DialogResult = dlg.ShowDialog()
                If ResultsBadCoupon = Windows.Forms.DialogResult.Yes Then
                    ExportToGerber_A()
                End If
            End If
        Else
            ' The numeric arguments are passed unchanged to the fade message helper along with the
            ' localized text.
            Display_FadeMessageBox(_locStringResource.GetString("STR_NOTHING_TO_EXPORT"), -1, -1, False)
        End If

    End Sub

    ''' <summary>
    ''' Gerber export, variant B. It follows the same flow as variant A: forced loss warning for
    ''' loss styles, a content check, validation, and confirmation for invalid coupons.
    ''' </summary>
    Private Sub MenuItem_File_Export_GerberRS274X_B_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_File_Export_GerberRS274X_B.Click

        ' The forced warning ignores the stored preference.
        If IsLossCouponStyle() = True Then
            DisplayLossMessage(True)
        End If

        ' Needs at least one layer and one signal pad before anything is written.
        If _stackUpData.LayersList.Count > 0 And _CEngineRef.SignalPadList.Count > 0 Then


            ' Passing validation exports straight away; failing it asks the user first.
            If ValidateStructuresAndLayers(False) = True Then
                ExportToGerber_B()
            Else
                ' Exports only if the user answers Yes to the localized warning.
                Dim dlg As CustomMessageBox = New CustomMessageBox(_locStringResource.GetString("STR_EXPORT_BAD_COUPON"), MessageBoxButtons.YesNo)
                Dim ResultsBadCoupon As DialogResult = dlg.ShowDialog()
                If ResultsBadCoupon = Windows.Forms.DialogResult.Yes Then
                    ExportToGerber_B()
                End If
            End If
        Else
            ' Same empty-coupon notice as variant A.
            Display_FadeMessageBox(_locStringResource.GetString("STR_NOTHING_TO_EXPORT"), -1, -1, False)
        End If

    End Sub

    ''' <summary>
    ''' NC drill export. It uses the same content check and validate-or-confirm flow as the Gerber
    ''' exports but never shows the loss warning.
    ''' </summary>
    Private Sub MenuItem_File_Export_NC_Drill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_File_Export_NC_Drill.Click

        ' Both lists must be non-empty, checked the same way as for the Gerber exports.
        If _stackUpData.LayersList.Count > 0 And _CEngineRef.SignalPadList.Count > 0 Then

            ' Invalid coupons need the user's confirmation before export.
            If ValidateStructuresAndLayers(False) = True Then
                ExportToNCDrill()
            Else
                ' Localized Yes/No prompt; No cancels the drill export.
                Dim dlg As CustomMessageBox = New CustomMessageBox(_locStringResource.GetString("STR_EXPORT_BAD_COUPON"), MessageBoxButtons.YesNo)
                Dim ResultsBadCoupon As DialogResult = dlg.ShowDialog()
                If ResultsBadCoupon = Windows.Forms.DialogResult.Yes Then
                    ExportToNCDrill()
                End If
            End If
        Else
            ' Shown when either the stack or the signal pad list is empty.
            Display_FadeMessageBox(_locStringResource.GetString("STR_NOTHING_TO_EXPORT"), -1, -1, False)
        End If

    End Sub

    Private Sub MenuItem_File_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_File_Exit.Click
        ' Closing the form raises its normal closing events, so any close-time handling elsewhere
        ' in the form still runs.
        Me.Close()
    End Sub

    Private Sub MenuItem_CouponView_ZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_CouponView_ZoomIn.Click
        ' Zoom in on the coupon view through the form's helper.
        ZoomIn()
    End Sub
    Private Sub MenuItem_CouponView_ZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_CouponView_ZoomOut.Click
        ' Zoom out on the coupon view through the form's helper.
        ZoomOut()
    End Sub
    Private Sub MenuItem_CouponView_ZoomTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_CouponView_ZoomTo.Click
        ' Zoom to a chosen region through the form's helper.
        ZoomTo()
    End Sub
    Private Sub MenuItem_CouponView_ZoomExtents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_CouponView_ZoomExtents.Click
        ' Fits the whole coupon in the view, the same call the style handlers make after
        ' generation.
        _graphicsSurface.ZoomExtents()
    End Sub

    Private Sub MenuItem_CouponView_Rotate90CW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Rotate90CW.Click
        ' Rotates the view 90 degrees clockwise through the form's helper.
        RotateView90CW()
    End Sub
    Private Sub MenuItem_CouponView_Rotate90CCW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Rotate90CCW.Click
        ' Rotates the view 90 degrees counter-clockwise through the form's helper.
        RotateView90CCW()
    End Sub

    ''' <summary>
    ''' Reads the menu item's check state after the click and copies it to the matching toolbar
    ''' button, so both controls always show the same ruler state.
    ''' </summary>
    Private Sub MenuItem_CouponView_RulerTool_Click(sender As Object, e As EventArgs) Handles MenuItem_CouponView_RulerTool.Click

        'Toggle
        If MenuItem_CouponView_RulerTool.CheckState = CheckState.Checked Then
            'The Toolstrip Reflects the Correct Toggle State; Did not enter this way through Toolbar Button Click Event, but menu 
            ToolStripButton_RulerTool.CheckState = CheckState.Checked
            ' Ruler shown; the toolbar button was set to Checked just above to match.
            Display_RulerTool(True)
        ElseIf MenuItem_CouponView_RulerTool.CheckState = CheckState.Unchecked Then
            'The Toolstrip Reflects the Correct Toggle State; Did not enter this way through Toolbar Button Click Event, but menu 
            ToolStripButton_RulerTool.CheckState = CheckState.Unchecked
            ' Ruler hidden, with the toolbar button unchecked to match.
            Display_RulerTool(False)
        End If

        ' The graphics surface's CTRL state is reset after every toggle, whichever way the ruler
        ' went.
        _graphicsSurface.ResetCTRLState()

    End Sub

    ''' <summary>
    ''' Mirrors the menu item's Checked value onto the toolbar button and the surface's data-box
    ''' flag, then repaints.
    ''' </summary>
    Private Sub MenuItem_CouponView_ToggleDataBox_Click(sender As Object, e As EventArgs) Handles MenuItem_CouponView_ToggleDataBox.Click
        'Toggle
        If MenuItem_CouponView_ToggleDataBox.Checked = True Then
            'The Toolstrip Reflects the Correct Toggle State; Did not enter this way through Toolbar Button Click Event, but menu 
            ToolStripButton_ToggleCouponViewDataBox.Checked = True
            ' Turns on the data overlay drawn on the coupon view.
            _graphicsSurface.CouponViewDataOn = True

        Else
            ' Keeps the toolbar button in step with the menu when the overlay is switched off.
            ToolStripButton_ToggleCouponViewDataBox.Checked = False
            _graphicsSurface.CouponViewDataOn = False
        End If

        ' Invalidate queues a repaint so the overlay change shows without waiting for another
        ' redraw.
        _graphicsSurface.Invalidate()

    End Sub

    ''' <summary>
    ''' Records English as the selected language; the localized notice tells the user the change
    ''' takes effect only after a restart.
    ''' </summary>
    Private Sub MenuItem_Tools_Language_English_Click(sender As Object, e As EventArgs) Handles MenuItem_Tools_Language_English.Click

        CheckEnglishLanguageMenuSelection()

        ' Built from the current resource set, so the notice appears in the old language.
        Dim dlg As CustomMessageBox = New CustomMessageBox(_locStringResource.GetString("STR_CHANGES_MADE_AFTER_RESTART"), MessageBoxButtons.OK)
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Same pattern as English: mark the selection, then show the restart notice.
    ''' </summary>
    Private Sub MenuItem_Tools_Language_German_Click(sender As Object, e As EventArgs) Handles MenuItem_Tools_Language_German.Click

        CheckGermanLanguageMenuSelection()

        ' Notice in the language that is currently loaded.
        Dim dlg As CustomMessageBox = New CustomMessageBox(_locStringResource.GetString("STR_CHANGES_MADE_AFTER_RESTART"), MessageBoxButtons.OK)
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Selects Japanese for the next start-up.
    ''' </summary>
    Private Sub MenuItem_Tools_Language_Japanese_Click(sender As Object, e As EventArgs) Handles MenuItem_Tools_Language_Japanese.Click

        CheckJapaneseLanguageMenuSelection()

        ' Restart notice, as for the other languages.
        Dim dlg As CustomMessageBox = New CustomMessageBox(_locStringResource.GetString("STR_CHANGES_MADE_AFTER_RESTART"), MessageBoxButtons.OK)
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Selects Korean for the next start-up.
    ''' </summary>
    Private Sub MenuItem_Tools_Language_Korean_Click(sender As Object, e As EventArgs) Handles MenuItem_Tools_Language_Korean.Click

        CheckKoreanLanguageMenuSelection()

        ' Restart notice, as for the other languages.
        Dim dlg As CustomMessageBox = New CustomMessageBox(_locStringResource.GetString("STR_CHANGES_MADE_AFTER_RESTART"), MessageBoxButtons.OK)
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Selects Simplified Chinese for the next start-up.
    ''' </summary>
    Private Sub MenuItem_Tools_Language_Chinese_Simplified_Click(sender As Object, e As EventArgs) Handles MenuItem_Tools_Language_Chinese_Simplified.Click

        CheckChineseSimplifiedLanguageMenuSelection()

        ' Restart notice, as for the other languages.
        Dim dlg As CustomMessageBox = New CustomMessageBox(_locStringResource.GetString("STR_CHANGES_MADE_AFTER_RESTART"), MessageBoxButtons.OK)
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Selects Traditional Chinese for the next start-up.
    ''' </summary>
    Private Sub MenuItem_Tools_Language_Chinese_Traditional_Click(sender As Object, e As EventArgs) Handles MenuItem_Tools_Language_Chinese_Traditional.Click

        CheckChineseTraditionalLanguageMenuSelection()

        ' Restart notice, as for the other languages.
        Dim dlg As CustomMessageBox = New CustomMessageBox(_locStringResource.GetString("STR_CHANGES_MADE_AFTER_RESTART"), MessageBoxButtons.OK)
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Opens the environment options dialog with the engine reference, then reloads general and
    ''' colour settings and redraws and regenerates the coupon. The reload happens whatever result
    ''' the dialog returns.
    ''' </summary>
    Private Sub MenuItem_Tools_Environment_Options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Tools_Environment_Options.Click

        Dim AppEnvOptions As frmAppEnvironmentOptions
        'copy this object ref that is being changed
        AppEnvOptions = New frmAppEnvironmentOptions(_CEngineRef)
        ' Modal, so the reload and regeneration below run only after the dialog has closed.
        AppEnvOptions.ShowDialog()


        'Do not store in Registry until the IMPORT or generate command button is selected.
        'Application setting Written by sub over in the dialog options region.


        LoadApplicationSetting_General()
        ' Colours are reloaded after the general settings and before the repaint, so the redraw
        ' uses the new palette.
        LoadApplicationSetting_Colors()

        ' The surface's CTRL state is reset before the forced repaint.
        _graphicsSurface.ResetCTRLState()
        _graphicsSurface.Invalidate()

        ' Regeneration applies any changed settings to the coupon geometry, beyond the redraw done
        ' just before.
        ReGenerate()

    End Sub

    ''' <summary>
    ''' Shows the licence options dialog centred on the main form; nothing is refreshed here
    ''' afterwards.
    ''' </summary>
    Private Sub MenuItem_Tools_License_Options_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Tools_License_Options.Click

        Dim LicOptions As frmLicenseOptions

        LicOptions = New frmLicenseOptions()
        LicOptions.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        ' Modal; the return value is not used.
        LicOptions.ShowDialog()


    End Sub


    ''' <summary>
    ''' The dialog receives the shared global test-structure settings object, so it edits the
    ''' defaults held by this form.
    ''' </summary>
    Private Sub MenuItem_Tools_CITSSettings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Tools_CITSSettings.Click

        Dim dlg As frmCITS_TestProperties = New frmCITS_TestProperties(_CITS_DefaultGlobalSettings)
        dlg.StartPosition = FormStartPosition.CenterScreen
        dlg.ShowInTaskbar = True
        ' Centred on the screen instead of the parent form, and shown in the taskbar.
        dlg.ShowDialog()

    End Sub

    Private Sub MenuItem_Tools_CouponProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Tools_CouponProperties.Click

        ' Display and any refresh are handled by the helper.
        Display_CouponPropertiesForm()

    End Sub

    Private Sub MenuItem_Tools_DefineProbes_Click(sender As Object, e As EventArgs) Handles MenuItem_Tools_DefineProbes.Click

        ' Opens the probe definition form through its helper.
        Display_DefineProbesForm()

    End Sub

    Private Sub MenuItem_Help_VisitPolarOnline_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Help_VisitPolarOnline.Click
        ' Opens the website in the default browser through the operating system shell.
        System.Diagnostics.Process.Start("http://www.vendor.example")
    End Sub

    ''' <summary>
    ''' Modal About box, built with the CPSec value held by the form.
    ''' </summary>
    Private Sub MenuItem_Help_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Help_About.Click

        Dim dlgAbout As frmAboutBox
        dlgAbout = New frmAboutBox(CPSec)
        dlgAbout.StartPosition = FormStartPosition.CenterScreen
        ' Centred on the screen.
        dlgAbout.ShowDialog()

    End Sub

    Private Sub MenuItem_Help_Contents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Help_Contents.Click
        ' Opens the online help page in the default browser through the shell.
        System.Diagnostics.Process.Start("http://www.vendor.example/help/cgen/Nrmstart.htm")
    End Sub

    Private Sub MenuItem_Help_CheckForUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_Help_CheckForUpdates.Click
        ' The update check and its dialog are handled by the helper.
        Display_CheckForUpdateDialog()
    End Sub

    Private Sub MenuItem_Help_VisualTutorials_Click(sender As Object, e As EventArgs)

    End Sub

    '--------------------------------------------------------------------------------------
    '              DEBUG MENU CONTROLS
    '--------------------------------------------------------------------------------------

    Private Sub MenuItem_DEBUG_OutputThievingPadsData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputThievingPadsData.Click
        ' Lists every thieving pad, numbered from 1, one per line, in a modal debug dialog.
        Dim PadsData As System.Text.StringBuilder
        Dim EachItem As Integer

        PadsData = New System.Text.StringBuilder
        ' The loop runs from 0 to Count - 1, so an empty list does not enter it and the dialog
        ' opens blank.
        For EachItem = 0 To _CEngineRef.ThievingPadList.Count - 1
            ' EachItem + 1 gives a 1-based label, so the first pad shows as "1, ...".
            PadsData.Append((EachItem + 1) & ", " & _CEngineRef.ThievingPadList.Item(EachItem).ToString() & ControlChars.NewLine)
        Next EachItem

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        ' The whole dump is placed in the dialog's text box at once.
        dlg.txtDebug.Text = PadsData.ToString
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Lists stack layers using their 0-based list index, followed by a total line.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputStackLayerData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputStackLayerData.Click
        Dim DisplayData As String
        Dim EachItem As Integer

        DisplayData = ""
        For EachItem = 0 To _stackUpData.LayersList.Count - 1
            ' Strings are joined by repeated concatenation, which builds a new string on each
            ' pass.
            DisplayData = DisplayData & EachItem & " : " & _stackUpData.LayersList.Item(EachItem).ToString() & ControlChars.NewLine
        Next EachItem

        DisplayData = DisplayData & "Total layers : " & _stackUpData.LayersList.Count


        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        dlg.txtDebug.Text = DisplayData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' One line per signal pad with no index, in list order.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputSignalPadsData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputSignalPadsData.Click
        Dim DisplayData As String
        Dim EachItem As Integer

        DisplayData = ""
        For EachItem = 0 To _CEngineRef.SignalPadList.Count - 1
            ' Each pad's ToString supplies the text for its line.
            DisplayData = DisplayData & _CEngineRef.SignalPadList.Item(EachItem).ToString() & ControlChars.NewLine
        Next EachItem

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        dlg.txtDebug.Text = DisplayData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Lists every entry in the engine's Gerber string list, one per line.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputGerberStrings_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputGerberStringsData.Click
        Dim GerberData As String

        GerberData = ""
        ' A For Each walks the list in enumeration order.
        For Each GerString As CCouponGerberString In _CEngineRef.GerberStringList
            GerberData = GerberData & GerString.ToString & ControlChars.NewLine
        Next

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        dlg.txtDebug.Text = GerberData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Lists ground pads, with a count header written before the first pad.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputGroundPadsData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputGroundPadsData.Click

        Dim GroundPadsData As String
        Dim EachItem As Integer

        GroundPadsData = ""
        ' The header appears even when the list is empty, giving "Total Ground Pads = 0" and
        ' nothing else.
        GroundPadsData = GroundPadsData & "Total Ground Pads = " & _CEngineRef.GroundPadList.Count.ToString & ControlChars.NewLine
        For EachItem = 0 To _CEngineRef.GroundPadList.Count - 1
            GroundPadsData = GroundPadsData & _CEngineRef.GroundPadList.Item(EachItem).ToString() & ControlChars.NewLine
        Next EachItem

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        dlg.txtDebug.Text = GroundPadsData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Lists every trace in the engine's trace list, one per line.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputTraceData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputTraceData.Click
        Dim TraceData As String
        Dim EachItem As Integer

        TraceData = ""
        For EachItem = 0 To _CEngineRef.TraceList.Count - 1
            TraceData = TraceData & _CEngineRef.TraceList.Item(EachItem).ToString() & ControlChars.NewLine
        Next EachItem

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        dlg.txtDebug.Text = TraceData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Lists every anti-trace, one per line, in list order.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputAntiTraceData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputAntiTraceData.Click
        Dim TraceData As String
        Dim EachItem As Integer

        TraceData = ""
        For EachItem = 0 To _CEngineRef.AntiTraceList.Count - 1
            TraceData = TraceData & _CEngineRef.AntiTraceList.Item(EachItem).ToString() & ControlChars.NewLine
        Next EachItem

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        dlg.txtDebug.Text = TraceData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub


    ''' <summary>
    ''' Lists the segments of the coupon outline, one per line, in list order.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputCouponOutlineData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputCouponOutlineData.Click
        Dim OutlineData As String
        Dim EachItem As Integer

        OutlineData = ""
        For EachItem = 0 To _CEngineRef.CouponOutlineList.Count - 1
            OutlineData = OutlineData & _CEngineRef.CouponOutlineList.Item(EachItem).ToString() & ControlChars.NewLine
        Next EachItem

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        dlg.txtDebug.Text = OutlineData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Lists every entry in the used-structures list in its current order.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputStructureData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputStructureData.Click
        Dim StructData As String
        Dim EachItem As Integer

        StructData = ""
        For EachItem = 0 To _CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            StructData = StructData & _CEngineRef.ImpStructuresRef.StructuresUsedList.Item(EachItem).ToString() & ControlChars.NewLine
        Next EachItem

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        dlg.txtDebug.Text = StructData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Lists the used structures in their current list order.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputStructureData_LayerPriority_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputStructureData_LayerPriority.Click
        Dim StructData As String
        Dim EachItem As Integer

        StructData = ""
        For EachItem = 0 To _CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            StructData = StructData & _CEngineRef.ImpStructuresRef.StructuresUsedList.Item(EachItem).ToString() & ControlChars.NewLine
        Next EachItem

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        dlg.txtDebug.Text = StructData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' For the Ingun style only, builds a list of used-structure indices in launch order by
    ''' scanning signal pads by SignalID in four passes. Each index is added once, at its first
    ''' appearance.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputStructureData_LaunchPriority_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputStructureData_LaunchPriority.Click

        'This section finds and assigns the proper launch order priorities in order
        If _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_INGUN Then

            Dim DisplayData As ArrayList
            Dim EachItem As Integer

            ' Collects distinct used-structure indices; Contains checks stop a structure reached
            ' through more than one pad from being listed twice.
            DisplayData = New ArrayList


            ' First pass goes forward over IDs 1, 3, 5 and 7 and stops at the first pad with ID 7.
            For EachItem = 0 To _CEngineRef.SignalPadList.Count - 1

                Select Case _CEngineRef.SignalPadList.Item(EachItem).SignalID
                    Case 1
                        ' Pads with StructureID of 0 or less add nothing, but a terminating ID
                        ' still ends the pass, because Exit For sits outside this test.
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                    Case 3
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                    Case 5
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                    Case 7
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                        ' Example: pads with IDs 1, 3, 7, 5 in that order add entries for 1, 3 and
                        ' 7, then stop, so the later 5 is never reached.
                        Exit For
                End Select
            Next EachItem

            'pos 1
            'then go back up the list to find the next highest layer that is 
            For EachItem = _CEngineRef.SignalPadList.Count - 1 To 0 Step -1

                Select Case _CEngineRef.SignalPadList.Item(EachItem).SignalID
                    Case 10
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                        ' Stops the backward scan at the first pad with ID 10 counted from the
                        ' end.
                        Exit For
                    Case 12
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                    Case 14
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                    Case 16
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                End Select
            Next EachItem

            ' Third pass goes backward over IDs 2, 4, 6 and 8 and stops at the first ID 2 it
            ' meets.
            For EachItem = _CEngineRef.SignalPadList.Count - 1 To 0 Step -1

                Select Case _CEngineRef.SignalPadList.Item(EachItem).SignalID
                    Case 2
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                        ' Stops the backward scan at the first pad with ID 2 counted from the end.
                        Exit For
                    Case 4
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                    Case 6
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                    Case 8
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If

                End Select
            Next EachItem

            'pos 2
            'then go forward in the list to find the next lowest layer that is 
            For EachItem = 0 To _CEngineRef.SignalPadList.Count - 1

                Select Case _CEngineRef.SignalPadList.Item(EachItem).SignalID
                    Case 9
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                    Case 11
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                    Case 13
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                    Case 15
                        If _CEngineRef.SignalPadList.Item(EachItem).StructureID > 0 Then
                            Dim CurrentStructure_ID As Integer = _CEngineRef.SignalPadList.Item(EachItem).StructureID
                            Dim EquivUsedStructIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(CurrentStructure_ID)
                            If Not DisplayData.Contains(EquivUsedStructIndex) Then DisplayData.Add(EquivUsedStructIndex)
                        End If
                        ' Stops the forward scan at the first pad with ID 15.
                        Exit For
                End Select
            Next EachItem

            ' The collected indices are shown in pass order, so the first pass's structures come
            ' first.
            Display_DebugList(DisplayData)

        Else
            ' Any other style gets this notice and no list.
            MsgBox("Ingun style only (for now) ")
            Exit Sub
        End If

    End Sub

    Private Sub MenuItem_DEBUG_OutputCurrentLanguage_Click(sender As Object, e As EventArgs) Handles MenuItem_DEBUG_OutputCurrentLanguage.Click
        ' Shows the engine's language value, then a localized sample string, to check which
        ' resources are loaded.
        MsgBox(_CEngineRef.Language.ToString)

        MsgBox(_locStringResource.GetString("STR_LAYER"))

    End Sub

    Private Sub MenuItem_DEBUG_OutputLanguageTestString_Click(sender As Object, e As EventArgs) Handles MenuItem_DEBUG_OutputLanguageTestString.Click

        ' Displays a test string from the current resource set.
        MsgBox(_locStringResource.GetString("STR_LANG_TEST_STRING"))

    End Sub

    Private Sub MenuItem_DEBUG_CurrentSelectedLayer_Click(sender As Object, e As EventArgs) Handles MenuItem_DEBUG_CurrentSelectedLayer.Click
        ' Shows the index of the stack layer currently selected in the form.
        MsgBox(_intCurrentSelectedStackLayer.ToString)
    End Sub

    Private Sub MenuItem_DEBUG_CurrentFileName_Click(sender As Object, e As EventArgs) Handles MenuItem_DEBUG_CurrentFileName.Click
        ' Shows the path of the file currently open.
        MsgBox(CurrentOpenedFile.ToString)
    End Sub

    ''' <summary>
    ''' Lists the copper-thieving keep-out regions, each numbered from 1 and separated by a tab.
    ''' </summary>
    Private Sub MenuItem_DEBUG_CopperThieving_KeepOut_Data_Click(sender As Object, e As EventArgs) Handles MenuItem_DEBUG_CopperThieving_KeepOut_Data.Click

        Dim DisplayData As String
        Dim EachItem As Integer

        DisplayData = ""
        For EachItem = 0 To _CEngineRef.CopperThievingKeepOut_RegionMasterList.Count - 1
            DisplayData = DisplayData & (EachItem + 1) & vbTab & _CEngineRef.CopperThievingKeepOut_RegionMasterList.Item(EachItem).ToString() & ControlChars.NewLine
        Next EachItem

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        ' Only this debug dialog sets a font before its text is filled in.
        dlg.Font = New System.Drawing.Font("Arial", 9.0F)
        dlg.txtDebug.Text = DisplayData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()

    End Sub

    ''' <summary>
    ''' Runs the RIE style engine's error check and lists the errors with 0-based indices; it always
    ''' asks the RIE engine, whatever style is current.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputErrorCollection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem_DEBUG_OutputErrorCollection.Click
        Dim ErrorData As String
        Dim EachItem As Integer

        'assign to a specific style
        'require a valid coupon to be loaded
        Dim ErrCollection As CCouponError_Collection = _CEngineRef.StyleEngine_RIE.CheckForErrors()


        ErrorData = ""
        For EachItem = 0 To ErrCollection.Count - 1
            ' ErrCollection(EachItem) uses the collection's default indexer to fetch each error.
            ErrorData = ErrorData & EachItem.ToString() & " : " & ErrCollection(EachItem).ToString() & ControlChars.NewLine
        Next EachItem

        Dim dlg As dlgDebug

        dlg = New dlgDebug()
        dlg.txtDebug.Text = ErrorData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub

#End Region


#Region "TEST STRUCTURES LIST CONTEXT MENU DELEGATES"

    Private Sub ContextMenuItem_Structures_RemoveStructure_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_RemoveStructure.Click
        ' Removal is done by the grid helper; no change flag is set in this handler.
        StructuresGrid_RemoveHighlightedStructure()
    End Sub

    ''' <summary>
    ''' Pushes the grid's edits into the structure data, passing 0 as the helper's argument.
    ''' </summary>
    Private Sub ContextMenuItem_Structures_ApplyUpdateChanges_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_ApplyUpdateChanges.Click

        'Call function
        StructuresGrid_ApplyUpdateChanges(0)

    End Sub

    ''' <summary>
    ''' Select-all handlers change the grid selection, apply it through the same update call, and
    ''' then mark the project as changed so a save is offered.
    ''' </summary>
    Private Sub ContextMenuItem_Structures_CheckAll_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_CheckAll.Click

        ' Selection must change before the apply, otherwise the apply would push the old
        ' selection.
        StructuresGrid_SelectAll()
        StructuresGrid_ApplyUpdateChanges(0)

        _CEngineRef.DataHasChanged = True
    End Sub

    ''' <summary>
    ''' Clears every selection, applies it, and flags the change.
    ''' </summary>
    Private Sub ContextMenuItem_Structures_UnCheckAll_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_UnCheckAll.Click
        StructuresGrid_UnSelectAll()
        StructuresGrid_ApplyUpdateChanges(0)

        _CEngineRef.DataHasChanged = True
    End Sub

    ''' <summary>
    ''' Selects only the single-ended structures, applies the selection, and flags the project as
    ''' changed.
    ''' </summary>
    Private Sub ContextMenuItem_Structures_CheckSingleEndedOnly_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_Check_SingleEndedOnly.Click
        StructuresGrid_Select_SingleEndedOnly()
        StructuresGrid_ApplyUpdateChanges(0)

        _CEngineRef.DataHasChanged = True
    End Sub

    ''' <summary>
    ''' Selects only the differential structures, applies the selection, and flags the project as
    ''' changed.
    ''' </summary>
    Private Sub ContextMenuItem_Structures_CheckDifferentialOnly_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_Check_DifferentialOnly.Click
        StructuresGrid_Select_DifferentialOnly()
        StructuresGrid_ApplyUpdateChanges(0)

        _CEngineRef.DataHasChanged = True
    End Sub

    ''' <summary>
    ''' Reordering changes structure priority, so the project is flagged as changed; no apply call
    ''' is made.
    ''' </summary>
    Private Sub ContextMenuItem_Structures_MoveUp_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_MoveUp.Click
        StructuresGrid_MoveStructureUpOne()
        _CEngineRef.DataHasChanged = True
    End Sub
    ''' <summary>
    ''' Moves the highlighted structure down one place and flags the project as changed.
    ''' </summary>
    Private Sub ContextMenuItem_Structures_MoveDown_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_MoveDown.Click
        StructuresGrid_MoveStructureDownOne()
        _CEngineRef.DataHasChanged = True
    End Sub

    Private Sub ContextMenuStrip_Structures_EditStructureParameters_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_EditStructureParameters.Click
        ' The edit dialog and any follow-up are handled by the helper; no change flag is set here.
        EditSelectedStructureParams()
    End Sub

#End Region

End Class
