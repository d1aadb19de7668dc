Imports CouponEngine

Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

#Region "Update Modes and State"

    ''' <summary>
    ''' How much of the form is saved to, or reloaded from, the engine. Only
    ''' UPDATE_MODE_UPDATE_MOST_RECENTLY_SELECTED_TAB_ONLY saves a single tab, and only
    ''' Minimal_ImpedanceOnly reloads a single tab; every other mode works on all tabs.
    ''' </summary>
    Public Enum eUPDATE_MODE
        FULL
        LITE
        Minimal_ImpedanceOnly
        UPDATE_MODE_UPDATE_MOST_RECENTLY_SELECTED_TAB_ONLY
    End Enum

    ''' <summary>
    ''' True from the end of Load until FormClosing. Change handlers save nothing while it is False.
    ''' </summary>
    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return _blnIsOpen
        End Get
    End Property

#End Region

#Region "Config File and Style Tab"

    ''' <summary>
    ''' Writes the engine's coupon settings, as they stand, to a .ccg file.
    ''' </summary>
    Public Sub SaveConfig(ByVal a_strFileName As String)
        _CEngineRef.SaveConfigProperties(a_strFileName)
    End Sub

    ''' <summary>
    ''' Brings the tab of the style the engine generates to the front. Styles with no tab (NONE)
    ''' leave the tab in view. Selecting another tab runs TabControl_Properties_SelectedIndexChanged,
    ''' which finds the style already set and so only fits the window to the tab.
    ''' </summary>
    Public Sub UpdateSelectedTabToStyleUsed()

        Dim tabStyle As TabPage = Nothing

        Select Case _CEngineRef.Current_Coupon_Style_Used
            Case MConstants_MISC.eCOUPONSTYLE.STYLE1 : tabStyle = TabPage_CouponStyle1
            Case MConstants_MISC.eCOUPONSTYLE.STYLE1M : tabStyle = TabPage_CouponStyle1M
            Case MConstants_MISC.eCOUPONSTYLE.STYLE2, MConstants_MISC.eCOUPONSTYLE.STYLE3 : tabStyle = TabPage_CouponStyle2_3
            Case MConstants_MISC.eCOUPONSTYLE.STYLE4 : tabStyle = TabPage_CouponStyle4
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_SMA_1 : tabStyle = TabPage_CouponStyle_SMA1
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_SMA_2 : tabStyle = TabPage_CouponStyle_SMA2
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_RIE : tabStyle = TabPage_CouponStyle_RIE
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_INGUN : tabStyle = TabPage_CouponStyle_Ingun
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3 : tabStyle = TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_SPP : tabStyle = TabPage_CouponStyle_ATLAS_SPP
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L3 : tabStyle = TabPage_CouponStyle_ATLAS_DELTA_L3
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4, MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL : tabStyle = TabPage_CouponStyle_ATLAS_DELTA_L4
        End Select

        If tabStyle IsNot Nothing Then TabControl_Properties.SelectedTab = tabStyle

        ' Reselecting the tab in view raises no SelectedIndexChanged, so the name is kept here too.
        _CurrentSelectedTabName = TabControl_Properties.SelectedTab.Name

    End Sub

#End Region

#Region "Form and Control Events"

    ''' <summary>
    ''' Fits the window to the tab in view once it is on screen.
    ''' </summary>
    Private Sub frmCouponProperties_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ResizeCouponPropertiesForm()

        ' The scrubber help shows over the form until its "do not show again" box is ticked.
        If _regApplicationSettings.GetAppSettingValue("Display_Scrubber_Help_Msg_On_Property_Form_Load") <> False.ToString Then
            Dim dlgScrubberHelp As New frmScrubberHelpMessage(_CEngineRef)
            dlgScrubberHelp.StartPosition = FormStartPosition.CenterParent
            dlgScrubberHelp.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' Every tab's values go to the engine and the coupon is rebuilt with them.
    ''' </summary>
    Private Sub btnApplyAndUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnApplyAndUpdate.Click
        Save_FormData_And_Update(eUPDATE_MODE.FULL)
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' The form is shown modeless, so the button's DialogResult alone does not close it.
        Me.Close()
    End Sub

    ''' <summary>
    ''' The picture beside the placement pattern option opens the pattern explanation.
    ''' </summary>
    Private Sub PictureBox1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox1.Click
        Dim frmPatternInfo As New frmStructurePatternInfo
        frmPatternInfo.ShowDialog()
    End Sub

    Private Sub chk_Style2_3_IgnoreMinimumLimit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chk_Style2_3_IgnoreMinimumLimit.CheckedChanged
        If IsOpen AndAlso _blnCombo_CheckBox_Radio_InitMode = False Then Save_FormData_And_Update(eUPDATE_MODE.LITE)
    End Sub

    ''' <summary>
    ''' Restores the defaults of the tab the menu item names (or of all tabs), like the other
    ''' restore items: only Yes resets the engine, then the form is reloaded and the coupon rebuilt.
    ''' </summary>
    Private Sub MenuItem_RestorePropertiesToDefaults_Tab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            MenuItem_RestorePropertiesToDefaults_AllTabs.Click, MenuItem_RestorePropertiesToDefaults_GlobalOnly.Click, MenuItem_RestorePropertiesToDefaults_GeneralOnly.Click,
            MenuItem_RestorePropertiesToDefaults_CopperThievingOnly.Click, MenuItem_RestorePropertiesToDefaults_Style1Only.Click,
            MenuItem_RestorePropertiesToDefaults_Style1MOnly.Click, MenuItem_RestorePropertiesToDefaults_Style2_3Only.Click,
            MenuItem_RestorePropertiesToDefaults_Style4Only.Click, MenuItem_RestorePropertiesToDefaults_SMA1Only.Click,
            MenuItem_RestorePropertiesToDefaults_SMA2Only.Click, MenuItem_RestorePropertiesToDefaults_RIEOnly.Click,
            MenuItem_RestorePropertiesToDefaults_PolarSET2DILOnly.Click, MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV2Only.Click

        Dim eProperties As MConstants_MISC.eCOUPON_PROPERTIES = MConstants_MISC.eCOUPON_PROPERTIES.ALL

        Select Case True
            Case sender Is MenuItem_RestorePropertiesToDefaults_GlobalOnly, sender Is MenuItem_RestorePropertiesToDefaults_GeneralOnly : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.GLOBAL_ONLY
            Case sender Is MenuItem_RestorePropertiesToDefaults_CopperThievingOnly : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.COPPER_THIEVING_ONLY
            Case sender Is MenuItem_RestorePropertiesToDefaults_Style1Only : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_1_ONLY
            Case sender Is MenuItem_RestorePropertiesToDefaults_Style1MOnly : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_1M_ONLY
            Case sender Is MenuItem_RestorePropertiesToDefaults_Style2_3Only : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_2_3_ONLY
            Case sender Is MenuItem_RestorePropertiesToDefaults_Style4Only : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_4_ONLY
            Case sender Is MenuItem_RestorePropertiesToDefaults_SMA1Only : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_SMA1_ONLY
            Case sender Is MenuItem_RestorePropertiesToDefaults_SMA2Only : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_SMA2_ONLY
            Case sender Is MenuItem_RestorePropertiesToDefaults_RIEOnly : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_RIE_ONLY
            Case sender Is MenuItem_RestorePropertiesToDefaults_PolarSET2DILOnly : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_POLAR_SET2DIL_ONLY
            Case sender Is MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV2Only : eProperties = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_GGB_SET2DIL_REV2_ONLY
        End Select

        Dim msg As New CustomMessageBox(_locStringResource.GetString("STR_CONFIG_RESET_WARNING"), MessageBoxButtons.YesNoCancel)
        If msg.ShowDialog() = Windows.Forms.DialogResult.Yes Then
            _CEngineRef.SetDefaultCouponProperties(eProperties)
            _CEngineRef.SetDefaultStructureParameters()
            Load_CouponEngine_Members_To_Form(frmCouponProperties.eUPDATE_MODE.FULL)
            UpdateOnly()
            _CEngineRef.DataHasChanged = True
        End If

    End Sub

#End Region

End Class
