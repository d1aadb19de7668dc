' Handles tab switching and form sizing for the coupon properties form, and wires the option
' controls on the style tabs to the coupon engine. When a tab is chosen, its name is stored in
' _CurrentSelectedTabName and the form height is fitted to that tab's group box. For a style tab
' whose style differs from the engine's current style, the engine style is switched and a FULL
' save and update runs before the drawing surface is zoomed to its extents. Radio button and combo
' box handlers run a LITE save and update only while IsOpen is True and
' _blnCombo_CheckBox_Radio_InitMode is False. A menu item stores the always-restore-defaults flag
' in the application settings and in the main form.
Imports System.Globalization
Imports Microsoft.VisualBasic.ControlChars
Imports CouponEngine.MConstants_MISC
Imports Microsoft.Win32
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Point
Imports System.Math
Imports System.Text
Imports System.Threading
Imports System.Threading.Thread
Imports CouponGen.MConstants


Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

#Region " Local Class Level Variables "

#End Region

#Region " Designer Related Coupon Properites Form Events and Functions "


#End Region
    'Form1

#Region " Designer Related Coupon Properties Form Events and Functions  "
    'Coupon_Properties



#Region "TabControl_Properties Events"
    'Event Handler for clicking on a Tab Page Name in the TabControl
    Private Sub TabControl_Properties_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl_Properties.SelectedIndexChanged
        ' The tab name is stored before ResizeCouponPropertiesForm is called, because that method
        ' picks its group box by reading _CurrentSelectedTabName rather than by taking a
        ' parameter.
        _CurrentSelectedTabName = TabControl_Properties.SelectedTab.Name
        ' The form is resized before any style switch below, so the new height is in place before
        ' the FULL update and ZoomExtents run.
        ResizeCouponPropertiesForm()

        ' Global settings, copper thieving and general tabs only get the resize above. Each style
        ' tab makes its style current in the engine and then redraws.
        Select Case _CurrentSelectedTabName
            Case "TabPage_GlobalSettings"

            Case "TabPage_CopperThieving"

            Case "TabPage_General"

            Case "TabPage_CouponStyle1"
                ' This guard skips the FULL update and zoom when the engine already uses this
                ' style. Coming back to the tab of the current style therefore does not rebuild
                ' the coupon.
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE1 Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1
                    ' FULL mode runs after the style is set, so the save and update work on the
                    ' new style. ZoomExtents comes last so it fits the view to the rebuilt
                    ' drawing.
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle1M"
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE1M Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1M
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle2_3"
                ' One tab serves both STYLE2 and STYLE3, so it does nothing if either one is
                ' current. Unlike the other style cases, this case does not set
                ' Current_Coupon_Style_Used itself. Instead it shows a modal dialog that is given
                ' the engine reference, disposes it once it closes, and then saves and zooms.
                If Not (_CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE2 OrElse _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE3) Then
                    ' The dialog text comes from the localized string resource, not from a
                    ' literal.
                    Dim frmTabSwitched As New frmCouponProperties_TabSwitched With {.Message = _locStringResource.GetString("STR_PROPERTY_TAB_SWITCHED_STYLE2_3")}
                    frmTabSwitched.SetCouponEngineRef(_CEngineRef)
                    frmTabSwitched.ShowDialog()
                    frmTabSwitched.Dispose()
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle4"
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE4 Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE4
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle_SMA1"
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE_SMA_1 Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_SMA_1
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle_SMA2"
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE_SMA_2 Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_SMA_2
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle_RIE"
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE_RIE Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_RIE
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle_Ingun"
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE_INGUN Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_INGUN
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3"
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3 Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle_ATLAS_SPP"
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE_ATLAS_SPP Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_SPP
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle_ATLAS_DELTA_L3"
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE_ATLAS_DELTA_L3 Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L3
                    Save_FormData_And_Update(eUPDATE_MODE.FULL)
                    _gfxSurface.ZoomExtents()
                End If

            Case "TabPage_CouponStyle_ATLAS_DELTA_L4"
                ' Unlike the other style cases, the FULL update and zoom below sit outside the If.
                ' They run on every visit to this tab, even when STYLE_ATLAS_DELTA_L4_FINAL is
                ' already current.
                If _CEngineRef.Current_Coupon_Style_Used <> eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then
                    _CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL
                End If
                Save_FormData_And_Update(eUPDATE_MODE.FULL)
                _gfxSurface.ZoomExtents()
        End Select
    End Sub

#Region " When Coupon Properites Form Loads Functions == do not change (archived)"

#End Region

#Region "Resizing the form to match each selected tabpage size functions "
    'For resizing form to match the tabpage layout and objects within the tabpage

    Private Sub ResizeCouponPropertiesForm()
        ' Fits the form height to the bottom of the selected tab's group box. It adds the window
        ' chrome, the menu strip, the tab header rows, the box's top offset and its height, then
        ' 50 pixels of padding.
        Dim intCaptionHeight As Integer = SystemInformation.CaptionHeight
        Dim intBorder3DHeight As Integer
        Dim ptGroupBoxLocation As Point
        Dim intGroupBoxHeight, intPadding, intNewFormHeight As Integer
        intBorder3DHeight = SystemInformation.Border3DSize.Height
        intGroupBoxHeight = 0

        ' Each tab name maps to the one group box that holds its controls. TabPage_General has no
        ' case of its own, so it falls to Case Else, and the form keeps its current height.
        Select Case _CurrentSelectedTabName
            Case "TabPage_GlobalSettings"
                intGroupBoxHeight = GroupBox_GlobalSettings.Height
                ptGroupBoxLocation = GroupBox_GlobalSettings.Location
            Case "TabPage_CopperThieving"
                intGroupBoxHeight = GroupBox_CopperThieving.Height
                ptGroupBoxLocation = GroupBox_CopperThieving.Location
            Case "TabPage_CouponStyle1"
                intGroupBoxHeight = GroupBox_CouponStyle1.Height
                ptGroupBoxLocation = GroupBox_CouponStyle1.Location
            Case "TabPage_CouponStyle1M"
                intGroupBoxHeight = GroupBox_CouponStyle1M.Height
                ptGroupBoxLocation = GroupBox_CouponStyle1M.Location
            Case "TabPage_CouponStyle2_3"
                intGroupBoxHeight = GroupBox_CouponStyle2_3.Height
                ptGroupBoxLocation = GroupBox_CouponStyle2_3.Location
            Case "TabPage_CouponStyle4"
                intGroupBoxHeight = GroupBox_CouponStyle4.Height
                ptGroupBoxLocation = GroupBox_CouponStyle4.Location
            Case "TabPage_CouponStyle_SMA1"
                intGroupBoxHeight = GroupBox_CouponStyle_SMA1.Height
                ptGroupBoxLocation = GroupBox_CouponStyle_SMA1.Location
            Case "TabPage_CouponStyle_SMA2"
                intGroupBoxHeight = GroupBox_CouponStyle_SMA2.Height
                ptGroupBoxLocation = GroupBox_CouponStyle_SMA2.Location
            Case "TabPage_CouponStyle_RIE"
                intGroupBoxHeight = GroupBox_CouponStyle_RIE.Height
                ptGroupBoxLocation = GroupBox_CouponStyle_RIE.Location
            Case "TabPage_CouponStyle_Ingun"
                intGroupBoxHeight = GroupBox_CouponStyle_Ingun.Height
                ptGroupBoxLocation = GroupBox_CouponStyle_Ingun.Location
            Case "TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3"
                ' The group box name here leaves out SET2SEIL, unlike the tab page name it belongs
                ' to.
                intGroupBoxHeight = GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Height
                ptGroupBoxLocation = GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Location
            Case "TabPage_CouponStyle_ATLAS_SPP"
                intGroupBoxHeight = GroupBox_CouponStyle_ATLAS_SPP.Height
                ptGroupBoxLocation = GroupBox_CouponStyle_ATLAS_SPP.Location
            Case "TabPage_CouponStyle_ATLAS_DELTA_L3"
                intGroupBoxHeight = GroupBox_CouponStyle_ATLAS_DELTA_L3.Height
                ptGroupBoxLocation = GroupBox_CouponStyle_ATLAS_DELTA_L3.Location
            Case "TabPage_CouponStyle_ATLAS_DELTA_L4"
                intGroupBoxHeight = GroupBox_CouponStyle_ATLAS_DELTA_L4.Height
                ptGroupBoxLocation = GroupBox_CouponStyle_ATLAS_DELTA_L4.Location
            Case Else
                Exit Sub
        End Select

        ' The top offset is the caption, plus the 3D border counted twice, plus the menu strip.
        ' Example: caption 23, border 2 and menu 24 give 23 + 4 + 24 = 51.
        Dim intTopOffset As Integer = intCaptionHeight + intBorder3DHeight * 2 + MainMenuStrip.Height
        ' The tab header height is ItemSize.Height times RowCount, so wrapped tab rows push the
        ' content down. Example: top offset 51, item height 18 in one row, box at Y = 6, box
        ' height 400 gives 51 + 18 + 6 + 400 = 475.
        Dim intContentHeight As Integer = intTopOffset + TabControl_Properties.ItemSize.Height * TabControl_Properties.RowCount + ptGroupBoxLocation.Y + intGroupBoxHeight
        intPadding = 50
        ' With the 50 pixel padding, the example above gives a target form height of 525.
        intNewFormHeight = intContentHeight + intPadding
        animatedResize_Height_Only(intNewFormHeight)
        ' DoEvents lets pending paint and layout messages run before the tab change handler goes
        ' on to any style switch.
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Walks the form width toward the target in steps, calling DoEvents after each step so the
    ''' change is drawn, and then sets the exact target width.
    ''' </summary>
    Private Sub animatedResize_Width_Only(ByVal pintTargetWidth As Integer)
        ' 50 stays the step when the starting difference is over 200, since no branch below covers
        ' that range.
        Dim intStep As Integer = 50
        TabControl_Properties.SuspendLayout()
        ' The difference is measured once, before any loop, so the step size stays fixed for the
        ' whole walk. It does not shrink as the form nears the target.
        Dim intDiff As Integer = WidthDiff(pintTargetWidth)
        If Me.Width < pintTargetWidth Then
            Dim intCurrentWidth As Integer = Me.Width
            ' The tab control is set to a fixed 600 pixels wide before the walk in both
            ' directions.
            TabControl_Properties.Width = 600
            Do While intCurrentWidth < pintTargetWidth
                ' Example: width 500 and target 580 give a difference of 80, so the step is 25.
                ' The widths set are 500, 525, 550 and 575, and the loop then stops at 600.
                If intDiff > 100 AndAlso intDiff <= 200 Then
                    intStep = 50
                ElseIf intDiff > 75 AndAlso intDiff <= 100 Then
                    intStep = 25
                ElseIf intDiff <= 75 Then
                    intStep = 15
                End If
                Me.Width = intCurrentWidth
                intCurrentWidth += intStep
                Application.DoEvents()
            Loop
            ' The final assignment lands exactly on the target, because the last step overshoots
            ' it or stops short of it.
            Me.Width = pintTargetWidth
        ElseIf Me.Width > pintTargetWidth Then
            Dim intCurrentWidth As Integer = Me.Width
            TabControl_Properties.Width = 600
            Do While intCurrentWidth > pintTargetWidth
                If intDiff > 100 AndAlso intDiff <= 200 Then
                    intStep = 50
                ElseIf intDiff > 75 AndAlso intDiff <= 100 Then
                    intStep = 25
                ElseIf intDiff <= 75 Then
                    intStep = 15
                End If
                Me.Width = intCurrentWidth
                intCurrentWidth -= intStep
                Application.DoEvents()
            Loop
            Me.Width = pintTargetWidth
        End If
        TabControl_Properties.ResumeLayout()
        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Despite the name, this sets the height in one assignment in both branches. An equal height
    ''' takes the first branch. The layout of the tab control is suspended around the change and
    ''' resumed afterwards.
    ''' </summary>
    Private Sub animatedResize_Height_Only(ByVal pintTargetHeight As Integer)
        TabControl_Properties.SuspendLayout()
        If Me.Height <= pintTargetHeight Then
            Application.DoEvents()
            Me.Invalidate()
            Me.Height = pintTargetHeight
        ElseIf Me.Height >= pintTargetHeight Then
            Application.DoEvents()
            Me.Invalidate()
            Me.Height = pintTargetHeight
        End If
        TabControl_Properties.ResumeLayout()
        Me.Invalidate()
    End Sub

    Private Function HeightDiff(ByVal TargetHeight As Integer) As Integer
        ' Returns the size of the gap whichever way it runs. Example: Height 525 and target 475
        ' give 50.
        Return Math.Abs(Me.Height - TargetHeight)
    End Function

    Private Function WidthDiff(ByVal TargetWidth As Integer) As Integer
        ' WidthDiff is what sets the step size in animatedResize_Width_Only.
        Return Math.Abs(Me.Width - TargetWidth)
    End Function

    ''' <summary>
    ''' Grows or shrinks the width first and then the height, in fixed steps with a 10 ms
    ''' Thread.Sleep between them. Each block finishes by setting the exact target size.
    ''' </summary>
    Private Sub animatedResize_Width_And_Height(ByVal desiredWidth As Integer, ByVal desiredHeight As Integer)
        Dim intSleep As Integer = 10
        Dim intStep As Integer = 50

        ' The four blocks are separate Ifs, not ElseIf, so after one block reaches the exact size,
        ' later blocks whose <= or >= test now holds also match. Their loops then run zero times,
        ' because the size already equals the target.
        If Me.Width <= desiredWidth AndAlso Me.Height <= desiredHeight Then
            Dim intWidth As Integer = Me.Width
            Do While intWidth < desiredWidth
                Me.Width = intWidth
                Thread.Sleep(intSleep)
                intWidth += intStep
            Loop
            Dim intHeight As Integer = Me.Height
            Do While intHeight < desiredHeight
                Me.Height = intHeight
                Thread.Sleep(intSleep)
                intHeight += intStep
            Loop
            Me.Width = desiredWidth
            Me.Height = desiredHeight
        End If

        If Me.Width <= desiredWidth AndAlso Me.Height >= desiredHeight Then
            Dim intWidth As Integer = Me.Width
            Do While intWidth < desiredWidth
                Me.Width = intWidth
                Thread.Sleep(intSleep)
                intWidth += intStep
            Loop
            Dim intHeight As Integer = Me.Height
            Do While intHeight > desiredHeight
                Me.Height = intHeight
                Thread.Sleep(intSleep)
                intHeight -= intStep
            Loop
            Me.Width = desiredWidth
            Me.Height = desiredHeight
        End If

        If Me.Width >= desiredWidth AndAlso Me.Height >= desiredHeight Then
            Dim intWidth As Integer = Me.Width
            Do While intWidth > desiredWidth
                Me.Width = intWidth
                Thread.Sleep(intSleep)
                intWidth -= intStep
            Loop
            Dim intHeight As Integer = Me.Height
            Do While intHeight > desiredHeight
                Me.Height = intHeight
                Thread.Sleep(intSleep)
                intHeight -= intStep
            Loop
            Me.Width = desiredWidth
            Me.Height = desiredHeight
        End If

        If Me.Width >= desiredWidth AndAlso Me.Height <= desiredHeight Then
            Dim intStartWidth As Integer = Me.Width
            ' This block counts down by 5 rather than by 50. The For loop stops before reaching
            ' desiredWidth, and the line after the height loop sets the exact value. Example: 520
            ' down to 500 sets 520, 515, 510 and 505.
            For intWidth As Integer = intStartWidth To desiredWidth + 1 Step -5
                Me.Width = intWidth
                Thread.Sleep(intSleep)
            Next
            Dim intStartHeight As Integer = Me.Height
            ' The height climbs by 5 up to desiredHeight - 1. Example: 300 up to 312 sets 300, 305
            ' and 310.
            For intHeight As Integer = intStartHeight To desiredHeight - 1 Step 5
                Me.Height = intHeight
                Thread.Sleep(intSleep)
            Next
            Me.Width = desiredWidth
            Me.Height = desiredHeight
        End If
    End Sub

#End Region

#End Region




#Region "'Help Link Button"
    ''' <summary>
    ''' One handler serves both the main help button and the fibre weave "more info" button on the
    ''' DELTA L4 tab. Process.Start hands the address to the shell, which opens it in the default
    ''' browser.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click, btnMoreInfo_DeltaL4_Fiberweave.Click
        Process.Start("http://www.vendor.example/help/coupongenerator/")
    End Sub
#End Region

#Region "RadioButtonStyleDELTA_L3_ViaStubMode"
    ''' <summary>
    ''' RadioButton raises CheckedChanged both on the button being checked and on the one being
    ''' unchecked. One user switch within this group can therefore run a LITE save from two
    ''' handlers.
    ''' </summary>
    Private Sub RadioButton_DELTA_L3_ViaStubMode_None_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L3_ViaStubMode_None.CheckedChanged
        ' IsOpen and the init-mode flag keep these handlers from saving while either guard blocks
        ' them. When the form sets control values itself with the flag raised, no save runs.
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub

    Private Sub RadioButton_DELTA_L3_ViaStubMode_MinLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L3_ViaStubMode_MinLength.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub

    Private Sub RadioButton_DELTA_L3_ViaStubMode_MaxLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L3_ViaStubMode_MaxLength.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub
#End Region

#Region "RadioButtonStyleDELTA_L3_2_3_Sections Events"
    Private Sub RadioButton_DELTA_L3_2_Line_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L3_2_Line.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            ' With two lines, the short test trace length label is greyed out. This handler does
            ' not test Checked, so it also runs when this button is cleared because the 3-line
            ' button was chosen.
            lblStyle_ATLAS_DELTA_L3_TestTraceLength_Short.Enabled = False
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub

    Private Sub RadioButton_DELTA_L3_3_Line_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L3_3_Line.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            ' Turns the short trace length label back on for the three-line layout, then runs a
            ' LITE save so the engine picks up the change.
            lblStyle_ATLAS_DELTA_L3_TestTraceLength_Short.Enabled = True
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub
#End Region

#End Region

#Region "cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments Events"
    'Control is active as-is
    Private Sub cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedIndexChanged
        ' Also raised when the fibre weave radio handlers below rebuild and reselect this list.
        ' Whether that leads to a save depends on the same two guards.
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub
#End Region

#Region "RadioButtonStyleDELTA_L3_FibreWeave Radio button Events"
    Private Sub RadioButton_DELTA_L3_FibreWeave_Long_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L3_FibreWeave_Long.CheckedChanged
        ' Testing Checked means only the newly selected fibre weave button acts, not the one being
        ' cleared.
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode AndAlso RadioButton_DELTA_L3_FibreWeave_Long.Checked Then
            ' The trace angle box is filled from the engine's stored value for the Long setting.
            txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text = _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long.ToString
            Application.DoEvents()
            ' Clearing and refilling the list resets its selection. The engine's stored segment
            ' count for Long is then chosen by matching its string against the four entries. A
            ' stored value whose string is not one of "18", "20", "22" or "24" leaves the list
            ' with nothing selected.
            cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items.Clear()
            Dim strSegments() As String = {"18", "20", "22", "24"}
            cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items.AddRange(strSegments)
            cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem = _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Long.ToString
        End If
    End Sub

    Private Sub RadioButton_DELTA_L3_FibreWeave_Medium_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L3_FibreWeave_Medium.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode AndAlso RadioButton_DELTA_L3_FibreWeave_Medium.Checked Then
            ' Same sequence as Long, but reads the engine's Medium trace angle and segment count.
            txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text = _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium.ToString
            Application.DoEvents()
            cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items.Clear()
            Dim strSegments() As String = {"18", "20", "22", "24"}
            cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items.AddRange(strSegments)
            cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem = _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Medium.ToString
        End If
    End Sub

    Private Sub RadioButtonStyleDELTA_L3_FibreWeave_Short_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L3_FibreWeave_Short.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode AndAlso RadioButton_DELTA_L3_FibreWeave_Short.Checked Then
            ' Same sequence as Long, but reads the engine's Short trace angle and segment count.
            ' The segment choices are the same four values for all three settings.
            txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text = _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short.ToString
            Application.DoEvents()
            cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items.Clear()
            Dim strSegments() As String = {"18", "20", "22", "24"}
            cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items.AddRange(strSegments)
            cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem = _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Short.ToString
        End If
    End Sub
#End Region


#Region "RadioButtonStyleDELTA_L4_ViaStubMode"
    ''' <summary>
    ''' The DELTA L4 via stub handlers mirror the DELTA L3 ones: a LITE save on any change, with the
    ''' same IsOpen and init-mode guards.
    ''' </summary>
    Private Sub RadioButton_DELTA_L4_ViaStubMode_None_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L4_ViaStubMode_None.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub

    Private Sub RadioButton_DELTA_L4_ViaStubMode_MinLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L4_ViaStubMode_MinLength.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub

    Private Sub RadioButton_DELTA_L4_ViaStubMode_MaxLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L4_ViaStubMode_MaxLength.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub
#End Region

#Region "RadioButtonStyle_DELTA_L4_2_3_Sections Events"
    Private Sub RadioButton_DELTA_L4_2_Line_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L4_2_Line.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            ' Greys out the DELTA L4 short trace length label for the two-line layout, in the same
            ' way as the L3 two-line handler.
            lblStyle_ATLAS_DELTA_L4_TestTraceLength_Short.Enabled = False
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub

    Private Sub RadioButton_DELTA_L4_3_Line_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_DELTA_L4_3_Line.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            lblStyle_ATLAS_DELTA_L4_TestTraceLength_Short.Enabled = True
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub
#End Region
#Region "RadioButtonStyle_SPP_ViaStub Events"
    ''' <summary>
    ''' The SPP via stub buttons, like the other via stub groups, save on both the check and the
    ''' uncheck event.
    ''' </summary>
    Private Sub RadioButton_SPP_ViaStubMode_OFF_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_SPP_ViaStubMode_OFF.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub

    Private Sub RadioButton_SPP_ViaStubMode_MinLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_SPP_ViaStubMode_MinLength.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub

    Private Sub RadioButton_SPP_ViaStubMode_MaxLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_SPP_ViaStubMode_MaxLength.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub
#End Region

#Region "RadioButtonStyleGGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength_CheckedChanged Events"
    ''' <summary>
    ''' Only the MinLength and MaxLength buttons of this group have handlers shown here, and each
    ''' runs a LITE save.
    ''' </summary>
    Private Sub RadioButton_GGBSET2DIL_ViaStubMode_MinLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub
#End Region
#Region "RadioButtonStyleGGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLengthChanged Events"
    Private Sub RadioButton_GGBSET2DIL_ViaStubMode_MaxLength_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength.CheckedChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub
#End Region

#Region "Menu Item Routines"



    ''' <summary>
    ''' Sets the menu item's check mark from a Boolean without writing anything to the registry.
    ''' Setting CheckState in code does not raise Click, so the handler below does not run.
    ''' </summary>
    Private Sub CheckMenuItem_AlwaysRestorePropertiesForNewProjects(ByVal pblnCheck As Boolean)
        If pblnCheck Then
            MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects.CheckState = CheckState.Checked
        Else
            MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects.CheckState = CheckState.Unchecked
        End If
    End Sub

    Private Sub MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects.Click
        ' The handler reads CheckState as it stands when Click is handled. It writes the matching
        ' flag to the application settings and copies it to the main form. A state that is neither
        ' Checked nor Unchecked, such as Indeterminate, changes nothing.
        If MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects.CheckState = CheckState.Checked Then
            ' User clicked on the menu item.  Make the change.
            Write_To_Registry_AlwaysRestoreFlag(True)
            _frmMainRef.Always_Restore_Properties_ForNewProjects_Flag = True
        ElseIf MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects.CheckState = CheckState.Unchecked Then
            ' User clicked on the menu item.  Make the change.
            Write_To_Registry_AlwaysRestoreFlag(False)
            _frmMainRef.Always_Restore_Properties_ForNewProjects_Flag = False
        End If

    End Sub

    Private Sub Write_To_Registry_AlwaysRestoreFlag(ByVal pblnFlag As Boolean)
        ' The flag is stored as Boolean.ToString, which gives "True" or "False", under a fixed
        ' setting name in the main form's settings store.
        _frmMainRef.RegApplicationSettings.SetAppSettingValue("Always_Restore_Properties_For_New_Projects", pblnFlag.ToString)
    End Sub

#End Region

#Region "cboStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments Events"
    ''' <summary>
    ''' This is the fibre weave segment list on the ATLAS GGB tab. A change runs a LITE save under
    ''' the same two guards as the other controls.
    ''' </summary>
    Private Sub cboStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.SelectedIndexChanged
        If IsOpen AndAlso Not _blnCombo_CheckBox_Radio_InitMode Then
            Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub
#End Region

End Class
