' Gives the coupon properties form its text box behaviour, its load and close steps, and its
' window placement. A fixed list of numeric text boxes receives shared click, focus, key and
' focus-loss handlers: the active box is highlighted, typed characters are filtered, and the value
' is committed through Get_Current_Min_Max_Values_Set_CurrentTextBox on Enter or when focus
' leaves. On load, engine values are copied into the controls before the saved window position is
' restored and clamped to the screen. On closing, the form values go back into the engine before
' the config file is written, so the file holds the latest edits. State shared across these steps
' includes _blnIsOpen, _regApplicationSettings and _clrTextBoxHighlightColor.
Option Explicit On
Imports CouponEngine
Imports CouponEngine.CCouponEngine


''' <summary>
''' frmCouponProperites
''' </summary>
Partial Public NotInheritable Class frmCouponProperties
    Inherits Form

#Region "Form Private methods - Tailored"

    ''' <summary>
    ''' Attaches the same four handlers to every text box in the list below, and only those boxes
    ''' get highlighting, key filtering and value commit. AddHandler adds to any handlers already
    ''' attached, so calling this a second time makes each handler run twice per event.
    ''' </summary>
    Private Sub Assign_TextBox_EventHandlers()

        ' A new numeric text box must be added to this array, or it keeps the default colour and
        ' accepts any character. Order does not matter, but a box listed twice would receive
        ' duplicate handlers.
        Dim lstTextBoxes() As TextBox = New TextBox() {txtUserTextStrokeSize,
                                                       txtUserTextSize,
                                                       txtUserAdditionalCharSpacing,
                                                       txtStyle4_Via_Hole_Size,
                                                       txtStyle4_SpaceBetweenStructures,
                                                       txtStyle4_Signal_Pad_Size,
                                                       txtStyle4_LaunchPadOffsetY_FromCenter,
                                                       txtStyle4_LaunchPadOffsetX_FromEdge,
                                                       txtStyle4_ImpedanceTextStrokeSize,
                                                       txtStyle4_ImpedanceTextSize,
                                                       txtStyle4_ImpedanceTextAdditionalCharSpacing,
                                                       txtStyle4_GuardTraceSeparation,
                                                       txtStyle4_Ground_Pad_Size,
                                                       txtStyle4_CouponWidth,
                                                       txtStyle4_CouponLength,
                                                       txtStyle4_Anti_Pad_Additional_Size,
                                                       txtStyle2_3_Via_Hole_Size,
                                                       txtStyle2_3_SpaceBetweenStructures,
                                                       txtStyle2_3_Signal_Pad_Size,
                                                       txtStyle2_3_PadToEdgeOffset,
                                                       txtStyle2_3_ImpedanceTextStrokeSize,
                                                       txtStyle2_3_ImpedanceTextSize,
                                                       txtStyle2_3_ImpedanceTextAdditionalCharSpacing,
                                                       txtStyle2_3_Ground_Pad_Size,
                                                       txtStyle2_3_CouponWidth,
                                                       txtStyle2_3_CouponLength,
                                                       txtStyle2_3_Anti_Pad_Additional_Size,
                                                       txtStyle2_3_AngledTraceDistance,
                                                       txtStyle2_3_AdditonalStructureYOffset,
                                                       txtStyle1_Via_Hole_Size,
                                                       txtStyle1_TraceLength,
                                                       txtStyle1_SpaceBetweenStructures,
                                                       txtStyle1_Signal_Pad_Size,
                                                       txtStyle1_ImpedanceTextStrokeSize,
                                                       txtStyle1_ImpedanceTextSize,
                                                       txtStyle1_ImpedanceTextOffsetY,
                                                       txtStyle1_ImpedanceTextOffsetX,
                                                       txtStyle1_ImpedanceTextAdditionalCharSpacing,
                                                       txtStyle1_Ground_Pad_Size,
                                                       txtStyle1_FirstStructureOffsetY,
                                                       txtStyle1_FirstStructureOffsetX,
                                                       txtStyle1_CouponWidth,
                                                       txtStyle1_CouponLength,
                                                       txtStyle1_CoplanarWaveguideWidth,
                                                       txtStyle1_CoplanarGroundPadSize,
                                                       txtStyle1_CoplanarGroundHoleSize,
                                                       txtStyle1_Anti_Pad_Additional_Size,
                                                       txtStyle1M_Via_Hole_Size,
                                                       txtStyle1M_TraceLength,
                                                       txtStyle1M_SpaceBetweenCoupons,
                                                       txtStyle1M_Signal_Pad_Size,
                                                       txtStyle1M_ImpedanceTextStrokeSize,
                                                       txtStyle1M_ImpedanceTextSize,
                                                       txtStyle1M_ImpedanceTextOffsetY,
                                                       txtStyle1M_ImpedanceTextOffsetX,
                                                       txtStyle1M_ImpedanceTextAdditionalCharSpacing,
                                                       txtStyle1M_Ground_Pad_Size,
                                                       txtStyle1M_FirstStructureOffsetY,
                                                       txtStyle1M_FirstStructureOffsetX,
                                                       txtStyle1M_CouponLength,
                                                       txtStyle1M_CoplanarWaveguideWidth,
                                                       txtStyle1M_CoplanarGroundPadSize,
                                                       txtStyle1M_CoplanarGroundHoleSize,
                                                       txtStyle1M_Anti_Pad_Additional_Size,
                                                       txtStyle_SMA2_Via_Hole_Size,
                                                       txtStyle_SMA2_TraceLength,
                                                       txtStyle_SMA2_Signal_Pad_Size,
                                                       txtStyle_SMA2_ImpedanceTextStrokeSize,
                                                       txtStyle_SMA2_ImpedanceTextSize,
                                                       txtStyle_SMA2_ImpedanceTextOffsetY,
                                                       txtStyle_SMA2_ImpedanceTextOffsetX,
                                                       txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing,
                                                       txtStyle_SMA2_Ground_Pad_Size,
                                                       txtStyle_SMA2_FirstStructureOffsetY,
                                                       txtStyle_SMA2_FirstStructureOffsetX,
                                                       txtStyle_SMA2_CouponWidth,
                                                       txtStyle_SMA2_CouponLength,
                                                       txtStyle_SMA2_Anti_Pad_Additional_Size,
                                                       txtStyle_SMA1_Via_Hole_Size,
                                                       txtStyle_SMA1_SpaceBetweenStructures,
                                                       txtStyle_SMA1_Signal_Pad_Size,
                                                       txtStyle_SMA1_PadToEdgeOffset,
                                                       txtStyle_SMA1_ImpedanceTextStrokeSize,
                                                       txtStyle_SMA1_ImpedanceTextSize,
                                                       txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing,
                                                       txtStyle_SMA1_Ground_Pad_Size,
                                                       txtStyle_SMA1_CouponWidth,
                                                       txtStyle_SMA1_CouponLength,
                                                       txtStyle_SMA1_Anti_Pad_Additional_Size,
                                                       txtStyle_SMA1_AngledTraceDistance,
                                                       txtStyle_SMA1_AdditonalStructureYOffset,
                                                       txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength,
                                                       txtStyle_RIE_Via_Hole_Size,
                                                       txtStyle_RIE_TraceAngle,
                                                       txtStyle_RIE_TestTraceLength,
                                                       txtStyle_RIE_SpacingBetweenStructures,
                                                       txtStyle_RIE_Signal_Pad_Size,
                                                       txtStyle_RIE_ReferenceTraceLength,
                                                       txtStyle_RIE_Ground_Pad_Size,
                                                       txtStyle_RIE_FirstStructureOffsetY,
                                                       txtStyle_RIE_FirstStructureOffsetX,
                                                       txtStyle_RIE_CouponWidth,
                                                       txtStyle_RIE_CouponLength,
                                                       txtStyle_RIE_Anti_Pad_Additional_Size,
                                                       txtStyle_Ingun_Via_Hole_Size,
                                                       txtStyle_Ingun_TestTraceLength,
                                                       txtStyle_Ingun_Signal_Pad_Size,
                                                       txtStyle_Ingun_ImpedanceTextStrokeSize,
                                                       txtStyle_Ingun_ImpedanceTextSize,
                                                       txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing,
                                                       txtStyle_Ingun_Ground_Pad_Size,
                                                       txtStyle_Ingun_FirstStructureOffsetX,
                                                       txtStyle_Ingun_CouponLength,
                                                       txtStyle_Ingun_Anti_Pad_Additional_Size,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length,
                                                       txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size,
                                                       txtPowerPlaneEdgeCutback,
                                                       txtCouponOutlineThickness,
                                                       txtCopperThievingSpacing,
                                                       txtCopperThievingPadSize,
                                                       txtCopperThievingMinClearance,
                                                       txtStyle_ATLAS_SPP_Coupon_Length,
                                                       txtStyle_ATLAS_SPP_Coupon_Width,
                                                       txtStyle_ATLAS_SPP_FirstStructureOffsetX,
                                                       txtStyle_ATLAS_SPP_FirstStructureOffsetY,
                                                       txtStyle_ATLAS_SPP_Reference_To_Test_Spacing,
                                                       txtStyle_ATLAS_SPP_SpacingBetweenStructures,
                                                       txtStyle_ATLAS_SPP_SE_TestTraceLength,
                                                       txtStyle_ATLAS_SPP_SE_Ref_TraceLength,
                                                       txtStyle_ATLAS_SPP_DIFF_TestTraceLength,
                                                       txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength,
                                                       txtStyle_ATLAS_SPP_ImpedanceTextSize,
                                                       txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize,
                                                       txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing,
                                                       txtStyle_ATLAS_DELTA_L3_Coupon_Length,
                                                       txtStyle_ATLAS_DELTA_L3_Coupon_Width,
                                                       txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size,
                                                       txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX,
                                                       txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY,
                                                       txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short,
                                                       txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med,
                                                       txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long,
                                                       txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize,
                                                       txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize,
                                                       txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing,
                                                       txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle,
                                                       txtStyle_ATLAS_DELTA_L4_Coupon_Length,
                                                       txtStyle_ATLAS_DELTA_L4_Coupon_Width,
                                                       txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX,
                                                       txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY,
                                                       txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short,
                                                       txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med,
                                                       txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long,
                                                       txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize,
                                                       txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize,
                                                       txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing}

        ' Each box is wired to Click and GotFocus for highlighting, KeyPress for filtering and
        ' Enter handling, and LostFocus for committing the value and restoring the colour.
        For Each curControl As TextBox In lstTextBoxes
            AddHandler curControl.Click, AddressOf txtbox_Click_Event
            AddHandler curControl.GotFocus, AddressOf txtbox_GotFocus_Event
            AddHandler curControl.KeyPress, AddressOf txtbox_KeyPress_Event
            AddHandler curControl.LostFocus, AddressOf txtbox_LostFocus_Event
        Next

    End Sub
    ''' <summary>
    ''' Walks every tab page and sets its Enabled state from its Name. The listed pages are disabled
    ''' and every other page is enabled. Because each call sets the state of all pages, an earlier
    ''' call leaves nothing stale behind.
    ''' </summary>
    Private Sub Disable_LossCoupon_Tabs()

        Dim curTabPage As TabPage

        ' THIS NEEDS TO BE UPDATED WITH ANY NEW OR DISABLED COUPON STYLES
        For tabControls As Integer = 0 To TabControl_Properties.TabCount() - 1

            curTabPage = TabControl_Properties.TabPages(tabControls)

            ' Matching is on the exact Name string, so a tab page renamed in the designer falls
            ' into the enable branch without any error.
            If (curTabPage.Name = "TabPage_CouponStyle_ATLAS_POLAR_SET2DIL") Or
               (curTabPage.Name = "TabPage_CouponStyle_ATLAS_GGB_SET2DIL_REV2") Or
               (curTabPage.Name = "TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3") Or
               (curTabPage.Name = "TabPage_CouponStyle_ATLAS_SPP") Or
               (curTabPage.Name = "TabPage_CouponStyle_ATLAS_DELTA_L3") Or
               (curTabPage.Name = "TabPage_CouponStyle_ATLAS_DELTA_L4") Then

                ' DISABLE this tab page
                curTabPage.Enabled = False

            Else

                ' ENABLE these tab pages
                curTabPage.Enabled = True
            End If
            ' Only the loop's local reference is cleared here; the tab page itself stays in the
            ' control's collection.
            curTabPage = Nothing
        Next

    End Sub
    ''' <summary>
    ''' Reads an icon embedded in this assembly by its manifest resource name and builds the
    ''' Cursor_ScrubberHand cursor from it. The resource name must match the embedded file exactly,
    ''' including its namespace prefix.
    ''' </summary>
    Private Sub Init_LoadCustomCursors()

        Dim stmScrubberHandIcon As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("CouponGen.hand_left_right.ico")
        Cursor_ScrubberHand = New Cursor(stmScrubberHandIcon)

    End Sub
    ''' <summary>
    ''' Restores the window position saved by SaveApplicationSetting_Form_Metrics. Missing or
    ''' non-numeric registry values leave the form where the designer or startup placed it.
    ''' </summary>
    Private Sub LoadApplicationSetting_Form_Metrics()

        ' Empty strings are not numeric, so a value that was never saved fails the IsNumeric test
        ' below.
        Dim strTop As String = ""
        Dim strLeft As String = ""

        strTop = _regApplicationSettings.GetAppSettingValue("Coupon_Properties_Form_Top")
        strLeft = _regApplicationSettings.GetAppSettingValue("Coupon_Properties_Form_Left")

        ' -1 marks a value as absent. For example, strTop "120" with strLeft "" keeps intLeft at
        ' -1, and the location is left unchanged.
        Dim intTop As Integer = -1
        Dim intLeft As Integer = -1
        ' CInt rounds rather than truncates, so a stored "12.6" becomes 13.
        If IsNumeric(strTop) Then intTop = CInt(strTop)
        If IsNumeric(strLeft) Then intLeft = CInt(strLeft)

        ' process left & top first
        If intTop <> -1 AndAlso intLeft <> -1 Then
            ' Both coordinates must be valid before the location is moved, so one good value alone
            ' never half-moves the window.
            Me.Location = New Point(intLeft, intTop)
        End If

        ' Clamping runs whether or not a saved position was applied, so even the default location
        ' is pulled onto the visible screen.
        AdjustForm_If_OutsideScreenArea()

    End Sub
    ''' <summary>
    ''' Saves the window's top-left corner so the next load can put it back.
    ''' </summary>
    Private Sub SaveApplicationSetting_Form_Metrics()

        ' Position is saved only in the Normal state; when minimized or maximized, Top and Left do
        ' not describe the restored window, so the earlier saved values are kept.
        If Me.WindowState = FormWindowState.Normal Then
            _regApplicationSettings.SetAppSettingValue("Coupon_Properties_Form_Top", Me.Top.ToString)
            _regApplicationSettings.SetAppSettingValue("Coupon_Properties_Form_Left", Me.Left.ToString)
        End If

    End Sub
    ''' <summary>
    ''' Keeps the form inside the primary screen's area above the reserved bottom strip. It runs
    ''' after the saved location has been applied.
    ''' </summary>
    Private Sub AdjustForm_If_OutsideScreenArea()

        ' make sure the form is on the screen, has to happen before center to parent.
        Dim s As Size

        ' grab the bounds of the screen
        s = My.Computer.Screen.Bounds.Size
        ' get the bounds of the visible area minus the start bar
        Dim taskBarHeight As Integer = s.Height - My.Computer.Screen.WorkingArea.Height
        ' check bounds and reset the values
        If Me.Left < 0 Then Me.Left = 0
        ' Negative coordinates are clamped to zero first, so the later checks compare against
        ' non-negative positions.
        If Me.Top < 0 Then Me.Top = 0
        ' A form whose left edge lies past the screen width, or whose top lies below the usable
        ' area, is moved back to the origin rather than nudged.
        If Me.Left > s.Width OrElse Me.Top > s.Height - taskBarHeight Then
            Me.Location = New Point(0, 0)
        End If
        ' Slides the form up so that its bottom edge meets the usable bottom.
        If Me.Bottom > (s.Height - taskBarHeight) Then
            ' For example, with Top 900 and height 300, Bottom is 1200; with a usable bottom of
            ' 1040, Top drops by 160 to 740.
            Me.Top -= (Me.Bottom - (s.Height - taskBarHeight))
        End If

    End Sub

#End Region

#Region "Form Event handlers - Tailored"

    ''' <summary>
    ''' Fills the controls from the engine in FULL mode and selects the tab through
    ''' UpdateSelectedTabToStyleUsed. It then restores the position, and sets _blnIsOpen last, so
    ''' the flag turns true only once setup has finished.
    ''' </summary>
    Private Sub frmCouponProperties_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' pass the data from the CouponEngine members to the form elements
        Load_CouponEngine_Members_To_Form(eUPDATE_MODE.FULL)

        UpdateSelectedTabToStyleUsed()

        ' Position is restored after the controls are loaded, and the clamp uses the form's size
        ' at that point.
        LoadApplicationSetting_Form_Metrics()
        _blnIsOpen = True

    End Sub
    ''' <summary>
    ''' Copies the form values into the engine before writing the config, so the saved file reflects
    ''' the edits made in this session. The file is rewritten on every close, whether or not
    ''' anything changed.
    ''' </summary>
    Private Sub frmCouponProperties_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' save the form element data to the engine members
        Save_FormData_To_CouponEngine_Members(eUPDATE_MODE.FULL)
        ' The path is the executable's folder joined with a fixed file name, so each close
        ' overwrites the same defaultconfig.ccg.
        SaveConfig(Application.StartupPath & "\" & "defaultconfig.ccg")

        ' Position is saved after the config, so a failure while writing the config throws before
        ' this line and the window position from this session is not stored.
        SaveApplicationSetting_Form_Metrics()


        ' we are closed
        _blnIsOpen = False

    End Sub

    ''' <summary>
    ''' Click and GotFocus both apply the highlight colour, so the box is marked whether it is
    ''' reached by mouse or by keyboard.
    ''' </summary>
    Private Sub txtbox_Click_Event(
   ByVal sender As Object,
   ByVal e As System.EventArgs)

        ' set textbox background to highlight color
        CType(sender, TextBox).BackColor = _clrTextBoxHighlightColor

    End Sub
    ''' <summary>
    ''' Fires when the box receives focus, for example by Tab, and applies the same highlight colour
    ''' as a click.
    ''' </summary>
    Private Sub txtbox_GotFocus_Event(
           ByVal sender As Object,
           ByVal e As System.EventArgs)

        ' set textbox background to highlighted color
        CType(sender, TextBox).BackColor = _clrTextBoxHighlightColor

    End Sub
    ''' <summary>
    ''' Handles Enter as a commit, and otherwise passes the character to a filter. Setting e.Handled
    ''' to True discards the character, so the TrapKey functions return True for characters they
    ''' reject.
    ''' </summary>
    Private Sub txtbox_KeyPress_Event(
           ByVal sender As Object,
           ByVal e As System.Windows.Forms.KeyPressEventArgs)

        ' validate the keychars permitted...
        If (e.KeyChar = ChrW(Keys.Enter)) Then
            ' Enter commits the value without leaving the box. Marking the key handled stops the
            ' TextBox from processing the Enter character itself.
            Process_TextBox_Return_Enter_KeyPress(sender)
            e.Handled = True

            ' reject keys not allowed on text boxes (if this is successful, the textbox
            ' will display the box as having an invalid character, we will handle it here)

        Else
            ' Only these six offset boxes, matched by Name, may take a minus sign, which allows
            ' negative offsets. A renamed box would silently drop to the stricter filter.
            If ((CType(sender, TextBox).Name = "txtStyle1_ImpedanceTextOffsetX") OrElse
                (CType(sender, TextBox).Name = "txtStyle1_ImpedanceTextOffsetY") OrElse
                (CType(sender, TextBox).Name = "txtStyle1M_ImpedanceTextOffsetX") OrElse
                (CType(sender, TextBox).Name = "txtStyle1M_ImpedanceTextOffsetY") OrElse
                (CType(sender, TextBox).Name = "txtStyle_SMA2_ImpedanceTextOffsetX") OrElse
                (CType(sender, TextBox).Name = "txtStyle_SMA2_ImpedanceTextOffsetY")) Then
                e.Handled = TrapKey_With_Minus(AscW(e.KeyChar))
            Else
                ' Every other listed box goes through TrapKey, which gives them all the same
                ' character rules.
                e.Handled = TrapKey(AscW(e.KeyChar))
            End If
        End If

    End Sub
    ''' <summary>
    ''' Commits the box's value through the shared routine before clearing the highlight, so the
    ''' value is handled first and the box then returns to the normal window colour.
    ''' </summary>
    Private Sub txtbox_LostFocus_Event(
       ByVal sender As Object,
       ByVal e As System.EventArgs)

        ' set textbox background to normal color
        Get_Current_Min_Max_Values_Set_CurrentTextBox(sender)

        ' SystemColors.Window follows the user's system colour scheme rather than a fixed white.
        CType(sender, TextBox).BackColor = SystemColors.Window

    End Sub

    ''' <summary>
    ''' Enter uses the same commit routine as focus loss, so a value entered with Enter is treated
    ''' the same as one left by tabbing away. The box keeps focus and its highlight.
    ''' </summary>
    Private Sub Process_TextBox_Return_Enter_KeyPress(ByRef sender As Object)

        ' retrieve the current values from the active text box
        Get_Current_Min_Max_Values_Set_CurrentTextBox(sender)

    End Sub


#End Region

End Class
