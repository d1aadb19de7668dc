' Loads persisted application settings into the form's menu state, the coupon engine and other
' form-level objects, and routes toolbar and menu clicks to the form's view, project and
' coupon-generation routines. Each setting loader reads a string by key from
' _regApplicationSettings. If that string is null or empty, it writes a default back so the key
' exists on the next run; otherwise it converts the stored text with CBool, CInt or
' Color.FromArgb. The resulting values go to _CEngineRef, _graphicsSurface, _regMRU_List, menu
' check marks or flags shared with the rest of the class. Every coupon-style handler runs the same
' sequence: prompt, generate, refresh the view and grids, then validate. Closing the form writes
' configuration only after the dirty-data check lets the close go ahead.
Option Explicit On
Option Strict On
Imports CouponEngine.MConstants_MISC
Imports StringTools
Imports ApplicationSettings.MConstants

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Windows Application Settings"
    ''' <summary>
    ''' Sets the check mark of each Structure grid column menu item from its stored flag, ten
    ''' columns in all. A missing key defaults to True, so every column is checked on first run, and
    ''' that default is written back so later launches take the Else branch. Stored text that CBool
    ''' cannot parse, such as "yes", throws InvalidCastException; "True", "False" or a numeric
    ''' string converts.
    ''' </summary>
    Private Sub LoadApplicationSetting_StructureGridColumns() 'The Structure Grid View Columns and Preferences
        ' Reused by every column block below, and each block assigns it before reading it, so one
        ' column's value never carries into the next.
        Dim blnValue As Boolean = False

        ''''''''Target Impedances''''''''
        If String.IsNullOrEmpty(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_TargetImp")) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_TargetImp", blnValue.ToString())
            ' True.ToString() stores "True", which CBool turns back into True when a later launch
            ' reaches the Else branch.
            ToolStripMenuItem_TargetImpedance.Checked = blnValue
        Else
            ' The Else branch calls GetAppSettingValue a second time instead of keeping the first
            ' result; both calls read the same key.
            blnValue = CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_TargetImp"))
            ToolStripMenuItem_TargetImpedance.Checked = blnValue
        End If

        ''''''''Target Tolerance''''''''
        If String.IsNullOrEmpty(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_TargetTol")) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_TargetTol", blnValue.ToString())
            ToolStripMenuItem_TargetTolerance.Checked = blnValue
        Else
            blnValue = CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_TargetTol"))
            ToolStripMenuItem_TargetTolerance.Checked = blnValue
        End If

        ''''''''W1''''''''
        If String.IsNullOrEmpty(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_W1")) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_W1", blnValue.ToString())
            ToolStripMenuItem_W1.Checked = blnValue
        Else
            blnValue = CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_W1"))
            ToolStripMenuItem_W1.Checked = blnValue
        End If

        ''''''''S1''''''''
        If String.IsNullOrEmpty(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_S1")) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_S1", blnValue.ToString())
            ToolStripMenuItem_S1.Checked = blnValue
        Else
            blnValue = CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_S1"))
            ToolStripMenuItem_S1.Checked = blnValue
        End If

        ''''''''G1''''''''
        If String.IsNullOrEmpty(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_G1")) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_G1", blnValue.ToString())
            ToolStripMenuItem_G1.Checked = blnValue
        Else
            blnValue = CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_G1"))
            ToolStripMenuItem_G1.Checked = blnValue
        End If

        ''''''''D1''''''''
        If String.IsNullOrEmpty(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_D1")) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_D1", blnValue.ToString())
            ToolStripMenuItem_D1.Checked = blnValue
        Else
            blnValue = CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_D1"))
            ToolStripMenuItem_D1.Checked = blnValue
        End If

        ''''''''O1''''''''
        If String.IsNullOrEmpty(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_O1")) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_O1", blnValue.ToString())
            ToolStripMenuItem_O1.Checked = blnValue
        Else
            blnValue = CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_O1"))
            ToolStripMenuItem_O1.Checked = blnValue
        End If

        ''''''''SignalLayer''''''''
        If String.IsNullOrEmpty(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_SignalLayer")) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_SignalLayer", blnValue.ToString())
            ToolStripMenuItem_SignalLayer.Checked = blnValue
        Else
            blnValue = CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_SignalLayer"))
            ToolStripMenuItem_SignalLayer.Checked = blnValue
        End If

        ''''''''RefLayer1''''''''
        If String.IsNullOrEmpty(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_RefLayer1")) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_RefLayer1", blnValue.ToString())
            ToolStripMenuItem_RefLayer1.Checked = blnValue
        Else
            blnValue = CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_RefLayer1"))
            ToolStripMenuItem_RefLayer1.Checked = blnValue
        End If

        ''''''''RefLayer2''''''''
        If String.IsNullOrEmpty(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_RefLayer2")) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_RefLayer2", blnValue.ToString())
            ToolStripMenuItem_RefLayer2.Checked = blnValue
        Else
            blnValue = CBool(_regApplicationSettings.GetAppSettingValue("dvgStruct_Column_Enabled_RefLayer2"))
            ToolStripMenuItem_RefLayer2.Checked = blnValue
        End If
    End Sub
    ''' <summary>
    ''' Reads the general, copper thieving, zoom and recent-file settings. For the three message
    ''' flags, this method only writes the default True; it reads none of them into a field.
    ''' </summary>
    Private Sub LoadApplicationSetting_General()
        'Settings - General
        Dim strValue As String = ""
        Dim blnValue As Boolean = False
        Dim intValue As Integer = 0

        ' Makes sure the key exists with True. An existing value, whether True or False, is left
        ' as it is.
        strValue = _regApplicationSettings.GetAppSettingValue("Display_Scrubber_Help_Msg_On_Property_Form_Load")
        If String.IsNullOrEmpty(strValue) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Display_Scrubber_Help_Msg_On_Property_Form_Load", True.ToString())
        End If

        strValue = _regApplicationSettings.GetAppSettingValue("Display_Loss_Coupons_Message")
        If String.IsNullOrEmpty(strValue) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Display_Loss_Coupons_Message", True.ToString())
        End If

        strValue = _regApplicationSettings.GetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete")
        If String.IsNullOrEmpty(strValue) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete", True.ToString())
        End If

        ''Settings - Copper Thieving

        strValue = ""
        ' The locals are reset before the copper thieving group, and every branch below also
        ' assigns them before use.
        blnValue = False
        intValue = 0
        strValue = _regApplicationSettings.GetAppSettingValue("Display_CU_Thieving_Exclusion_Overlay")
        ' Overlay display defaults to off. The flag goes to the engine whether it came from the
        ' store or from the default.
        If String.IsNullOrEmpty(strValue) Then
            blnValue = False

            'Write Default
            _regApplicationSettings.SetAppSettingValue("Display_CU_Thieving_Exclusion_Overlay", blnValue.ToString())
        Else
            blnValue = CBool(strValue)
        End If
        _CEngineRef.CopperThievingDisplay_Exclusion_Overlay = blnValue

        strValue = _regApplicationSettings.GetAppSettingValue("CU_Thieving_Exclusion_Overlay_Combined_Draw")
        ' Combined drawing defaults to True, and the stored Boolean is the only input to the
        ' draw-mode choice below.
        If String.IsNullOrEmpty(strValue) Then
            blnValue = True

            'Write Default
            _regApplicationSettings.SetAppSettingValue("CU_Thieving_Exclusion_Overlay_Combined_Draw", blnValue.ToString())
        Else
            blnValue = CBool(strValue)
        End If

        ' True selects Combined_Bitmap and False selects Individual_Bitmaps; this setting can
        ' produce no other eCu_Thieving_Exclusion_Zone_Draw_Modes value.
        If blnValue = True Then 'combined draw - flag as True
            _CEngineRef.CopperThieving_Exclusion_Overlay_DrawMode = CouponEngine.MConstants_MISC.eCu_Thieving_Exclusion_Zone_Draw_Modes.Combined_Bitmap
        Else
            _CEngineRef.CopperThieving_Exclusion_Overlay_DrawMode = CouponEngine.MConstants_MISC.eCu_Thieving_Exclusion_Zone_Draw_Modes.Individual_Bitmaps
        End If

        ' Opacity is stored as a whole percentage, and a missing key gets 20.
        strValue = _regApplicationSettings.GetAppSettingValue("CU_Thieving_Exclusion_Overlay_Opacity")
        If String.IsNullOrEmpty(strValue) Then
            intValue = 20

            'Write Default
            _regApplicationSettings.SetAppSettingValue("CU_Thieving_Exclusion_Overlay_Opacity", intValue.ToString())
        Else
            intValue = CInt(strValue)
        End If
        ' Converts the whole percentage to a fraction for the engine. The default 20 gives 20 /
        ' 100 = 0.2 as a Single. VB's / operator divides as Double, so a stored 33 gives 0.33, not
        ' the 0 that integer division would give. Nothing here clamps values below 0 or above 100.
        _CEngineRef.CopperThievingExclusion_Overlay_Opacity = CSng(intValue / 100)

        strValue = _regApplicationSettings.GetAppSettingValue("Zoom_Effects_On")
        If String.IsNullOrEmpty(strValue) Then ''Disabled By Default. May not be desirable for customers
            blnValue = False
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Zoom_Effects_On", blnValue.ToString())
        Else
            blnValue = False
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Zoom_Effects_On", blnValue.ToString())
        End If
        _graphicsSurface.AnimationOn = blnValue

        strValue = ""
        intValue = 0
        ' The recent-file list length defaults to 15 when the key is missing. A stored value such
        ' as "10" passes through CInt unchanged, and non-numeric text makes CInt throw before the
        ' list is touched.
        strValue = _regApplicationSettings.GetAppSettingValue("Number_Of_MRU_Entries")
        If String.IsNullOrEmpty(strValue) Then
            intValue = 15
            _regApplicationSettings.SetAppSettingValue("Number_Of_MRU_Entries", intValue.ToString())
        Else
            intValue = CInt(strValue)
        End If
        ' The list receives the count whether it came from the default or from the store.
        _regMRU_List.Set_Number_Of_MRU_Entries(intValue)
    End Sub
    ''' <summary>
    ''' Reads whether a lossy coupon licence claim is attempted. A missing key writes False, so the
    ''' attempt stays off until the stored value becomes True.
    ''' </summary>
    Private Sub LoadApplicationSetting_LossCoupon_Licencing()
        Dim strTempIngunCouponLicencingFlag As String = ""
        Dim blnLossyCouponsEnabled As Boolean = False
        strTempIngunCouponLicencingFlag = _regApplicationSettings.GetAppSettingValue("Lossy_Coupon_Licencing")
        If String.IsNullOrEmpty(strTempIngunCouponLicencingFlag) Then
            _regApplicationSettings.SetAppSettingValue("Lossy_Coupon_Licencing", False.ToString())
            blnLossyCouponsEnabled = False
        Else
            blnLossyCouponsEnabled = CBool(strTempIngunCouponLicencingFlag)
        End If
        ' The flag is assigned on every call, so running this method again picks up a changed
        ' stored value.
        CGEN_SI_LossCoupons_LicenceClaimAttempt_Enabled = blnLossyCouponsEnabled
    End Sub
    ''' <summary>
    ''' Same pattern as the lossy coupon flag, with its own key and its own form-level flag. It also
    ''' defaults to False when the key is missing.
    ''' </summary>
    Private Sub LoadApplicationSetting_IngunCoupon_Licencing()
        Dim strTempIngunCouponLicencingFlag As String = ""
        Dim blnIngunFlag As Boolean = False
        strTempIngunCouponLicencingFlag = _regApplicationSettings.GetAppSettingValue("Ingun_Coupon_Licencing")
        If String.IsNullOrEmpty(strTempIngunCouponLicencingFlag) Then
            _regApplicationSettings.SetAppSettingValue("Ingun_Coupon_Licencing", False.ToString())
            blnIngunFlag = False
        Else
            blnIngunFlag = CBool(strTempIngunCouponLicencingFlag)
        End If
        ' This flag is independent of the lossy coupon flag; setting one leaves the other
        ' unchanged.
        CGEN_ITF_IngunCoupons_LicenceClaimAttempt_Enabled = blnIngunFlag
    End Sub
    ''' <summary>
    ''' Unlike the two licensing flags, this flag defaults to True when the key is missing, and that
    ''' True is written back at once.
    ''' </summary>
    Private Sub LoadApplicationSetting_AlwaysResetPropertiesForNewProjectsFlag()
        Dim strTempAlwaysResetPropertiesForNewProjectsFlag As String = ""
        Dim blnAlwaysRestorePropertiesForNewProjectsFlag As Boolean = False
        strTempAlwaysResetPropertiesForNewProjectsFlag = _regApplicationSettings.GetAppSettingValue("Always_Restore_Properties_For_New_Projects")
        If String.IsNullOrEmpty(strTempAlwaysResetPropertiesForNewProjectsFlag) Then
            _regApplicationSettings.SetAppSettingValue("Always_Restore_Properties_For_New_Projects", True.ToString()) 'default
            blnAlwaysRestorePropertiesForNewProjectsFlag = True
        Else
            blnAlwaysRestorePropertiesForNewProjectsFlag = CBool(strTempAlwaysResetPropertiesForNewProjectsFlag)
        End If
        ' The result goes to a form-level flag that other members of the class can read after
        ' startup.
        Always_Restore_Properties_ForNewProjects_Flag = blnAlwaysRestorePropertiesForNewProjectsFlag
    End Sub
    ''' <summary>
    ''' Loads each coupon view colour into the matching _CEngineRef colour property. Each colour is
    ''' stored as the decimal text of Color.ToArgb, and a missing key gets its _clrDEFAULT_ constant
    ''' both written back and applied. Opaque red, for example, is stored as "-65536", because
    ''' ToArgb puts alpha 255 in the high byte of a signed Int32; Color.FromArgb(CInt("-65536"))
    ''' then rebuilds the same colour.
    ''' </summary>
    Private Sub LoadApplicationSetting_Colors()
        Dim strColorArgb As String = ""
        ' The store matches keys exactly, so each key must stay as written. A changed key cannot
        ' reach the colour saved under the old one, and the default is written under the new key
        ' instead.
        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Coupon_View_Backgound")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Coupon_View_Backgound", _clrDEFAULT_COLOR_COUPON_VIEW_BACKGROUND.ToArgb.ToString())
            _CEngineRef.Color_DrawSurfaceBackground = _clrDEFAULT_COLOR_COUPON_VIEW_BACKGROUND
        Else
            ' CInt accepts the signed text written in the default branch. Non-numeric text throws
            ' before any colour is applied, and the colour properties after this one keep their
            ' prior values.
            _CEngineRef.Color_DrawSurfaceBackground = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Data_Box_Background")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Data_Box_Background", _clrDEFAULT_COLOR_DATABOX_BACKGROUND.ToArgb.ToString())
            _CEngineRef.Color_DataBox_Background = _clrDEFAULT_COLOR_DATABOX_BACKGROUND
        Else
            _CEngineRef.Color_DataBox_Background = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Ruler_Line")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Ruler_Line", _clrDEFAULT_COLOR_RULER_LINE.ToArgb.ToString())
            _CEngineRef.Color_Ruler_Line = _clrDEFAULT_COLOR_RULER_LINE
        Else
            _CEngineRef.Color_Ruler_Line = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Ruler_Point_1")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Ruler_Point_1", _clrDEFAULT_COLOR_RULER_POINT_1.ToArgb.ToString())
            _CEngineRef.Color_Ruler_Point1 = _clrDEFAULT_COLOR_RULER_POINT_1
        Else
            _CEngineRef.Color_Ruler_Point1 = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Ruler_Point_2")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Ruler_Point_2", _clrDEFAULT_COLOR_RULER_POINT_2.ToArgb.ToString())
            _CEngineRef.Color_Ruler_Point2 = _clrDEFAULT_COLOR_RULER_POINT_2
        Else
            _CEngineRef.Color_Ruler_Point2 = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Position_Coordinate_Text")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Position_Coordinate_Text", _clrDEFAULT_COLOR_POSITION_COORDINATE_TEXT.ToArgb.ToString())
            _CEngineRef.Color_Position_Coordinate_Text = _clrDEFAULT_COLOR_POSITION_COORDINATE_TEXT
        Else
            _CEngineRef.Color_Position_Coordinate_Text = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Structure_Highlight")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Structure_Highlight", _clrDEFAULT_COLOR_STRUCTURE_HIGHLIGHT.ToArgb.ToString())
            _CEngineRef.Color_Coupon_Structure_Highlight = _clrDEFAULT_COLOR_STRUCTURE_HIGHLIGHT
        Else
            _CEngineRef.Color_Coupon_Structure_Highlight = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Copper")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Copper", _clrDEFAULT_COLOR_COPPER.ToArgb.ToString())
            _CEngineRef.Color_Coupon_Copper = _clrDEFAULT_COLOR_COPPER
        Else
            _CEngineRef.Color_Coupon_Copper = Color.FromArgb(CInt(strColorArgb))
        End If

        ' The three ground colours are kept under separate keys and engine properties, so each can
        ' differ from the plain copper colour.
        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Copper_Ground1")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Copper_Ground1", _clrDEFAULT_COLOR_COPPER_GROUND1.ToArgb.ToString())
            _CEngineRef.Color_Coupon_Copper_Ground1 = _clrDEFAULT_COLOR_COPPER_GROUND1
        Else
            _CEngineRef.Color_Coupon_Copper_Ground1 = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Copper_Ground2")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Copper_Ground2", _clrDEFAULT_COLOR_COPPER_GROUND2.ToArgb.ToString())
            _CEngineRef.Color_Coupon_Copper_Ground2 = _clrDEFAULT_COLOR_COPPER_GROUND2
        Else
            _CEngineRef.Color_Coupon_Copper_Ground2 = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Copper_Ground3")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Copper_Ground3", _clrDEFAULT_COLOR_COPPER_GROUND3.ToArgb.ToString())
            _CEngineRef.Color_Coupon_Copper_Ground3 = _clrDEFAULT_COLOR_COPPER_GROUND3
        Else
            _CEngineRef.Color_Coupon_Copper_Ground3 = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Copper_Thieving")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Copper_Thieving", _clrDEFAULT_COLOR_COPPER_THIEVING.ToArgb.ToString())
            _CEngineRef.Color_Coupon_Copper_Thieving = _clrDEFAULT_COLOR_COPPER_THIEVING
        Else
            _CEngineRef.Color_Coupon_Copper_Thieving = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Ident")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Ident", _clrDEFAULT_COLOR_IDENT.ToArgb.ToString())
            _CEngineRef.Color_Coupon_Ident = _clrDEFAULT_COLOR_IDENT
        Else
            _CEngineRef.Color_Coupon_Ident = Color.FromArgb(CInt(strColorArgb))
        End If

        strColorArgb = _regApplicationSettings.GetAppSettingValue("Color_Hole")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Color_Hole", _clrDEFAULT_COLOR_HOLE.ToArgb.ToString())
            _CEngineRef.Color_Coupon_Hole = _clrDEFAULT_COLOR_HOLE
        Else
            _CEngineRef.Color_Coupon_Hole = Color.FromArgb(CInt(strColorArgb))
        End If

        ' This key has no Color_ prefix. Its colour sets the engine's combined anti-pad and
        ' anti-trace property.
        strColorArgb = _regApplicationSettings.GetAppSettingValue("Anti_Pad")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Anti_Pad", _clrDEFAULT_COLOR_ANTIPAD.ToArgb.ToString())
            _CEngineRef.Color_Coupon_AntiPad_AntiTrace = _clrDEFAULT_COLOR_ANTIPAD
        Else
            _CEngineRef.Color_Coupon_AntiPad_AntiTrace = Color.FromArgb(CInt(strColorArgb))
        End If

        ' This key contains a space. It round-trips like the others because the read and the write
        ' use identical text.
        strColorArgb = _regApplicationSettings.GetAppSettingValue("Coupon Outline")
        If String.IsNullOrEmpty(strColorArgb) Then
            'Write Default
            _regApplicationSettings.SetAppSettingValue("Coupon Outline", _clrDEFAULT_COLOR_COUPON_OUTLINE.ToArgb.ToString())
            _CEngineRef.Color_Coupon_Outline = _clrDEFAULT_COLOR_COUPON_OUTLINE
        Else
            _CEngineRef.Color_Coupon_Outline = Color.FromArgb(CInt(strColorArgb))
        End If

        ' These opacities are stored and passed to the engine as whole percentages, unlike the
        ' copper thieving opacity, which is divided by 100 before it reaches the engine.
        Dim strTempOpacity As String = ""
        strTempOpacity = _regApplicationSettings.GetAppSettingValue("Databox_Opacity_Percent")
        If String.IsNullOrEmpty(strTempOpacity) Then
            'Write Default
            Dim intDefaultOpacityPercent As Integer = 78
            ' The default of 78 percent is both written and applied, so the first run and later
            ' runs show the same data box opacity.
            _regApplicationSettings.SetAppSettingValue("Databox_Opacity_Percent", intDefaultOpacityPercent.ToString())
            _CEngineRef.Data_Box_Opacity_Percent = intDefaultOpacityPercent
        Else
            _CEngineRef.Data_Box_Opacity_Percent = CInt(strTempOpacity)
        End If

        ' The ruler tool opacity reuses strTempOpacity, and its default is 40 percent.
        strTempOpacity = _regApplicationSettings.GetAppSettingValue("Ruler_Tool_Percent")
        If String.IsNullOrEmpty(strTempOpacity) Then
            'Write Default
            Dim intDefaultRulerToolViewOpacity As Integer = 40
            _regApplicationSettings.SetAppSettingValue("Ruler_Tool_Percent", intDefaultRulerToolViewOpacity.ToString())
            _CEngineRef.Ruler_View_Opacity_Percent = intDefaultRulerToolViewOpacity
        Else
            _CEngineRef.Ruler_View_Opacity_Percent = CInt(strTempOpacity)
        End If

    End Sub
#End Region
    ''' <summary>
    ''' Restores the saved form geometry first, then opens a coupon file if one was given on the
    ''' command line. After that it applies user coupon text, reads the global CITS settings, trims
    ''' the context menu margins and attaches the flashing label click handler.
    ''' </summary>
    Private Sub frmMain_Load(sender As System.Object, e As System.EventArgs)
        ' Runs before any file is opened, so the saved window geometry is in place before a
        ' project is loaded.
        LoadApplicationSetting_Form_Metrics() 'Loads Form Location and Size at StartUp
        If My.Application.CommandLineArgs.Count > 0 Then
            'Open Project or procedure
            Dim strProject_Name As String = My.Application.CommandLineArgs.Item(0)
            ' The extension is taken without its period and upper-cased, so "Board.cxf" and
            ' "Board.CXF" both give "CXF". Any other extension opens nothing, and startup carries
            ' on.
            Dim strExt As String = UCase(StringTools.CStringFunctions.GetExtension_No_Period(strProject_Name))
            If strExt = "CXF" Then 'We have a Coupon File. Open it!
                OpenCouponFile(strProject_Name)
            End If
        End If
        SetUserCouponText()
        _CITS_DefaultGlobalSettings.ReadCITS_Settings_File()
        HideImageMargin(Me.ContextMenuStrip_Stack)
        HideImageMargin(Me.ContextMenuStrip_Structures)
        ' AddHandler adds another subscription each time it runs, so running this Load code twice
        ' would make one label click call the handler twice.
        AddHandler _flashingStructuresLabel.Click, AddressOf Me._flashingStructuresLabel_Click
    End Sub
    ''' <summary>
    ''' Files are written on close only when CheckDataIsDirty_And_Save returns False, meaning the
    ''' data was saved or the user declined to save. True cancels the close and keeps the form open
    ''' with its data.
    ''' </summary>
    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs)
        If CheckDataIsDirty_And_Save() = False Then 'Data is saved or user selects no
            e.Cancel = False
            ' The licence is released first. The engine configuration, the structure parameter
            ' file and the window metrics are then written, in that order.
            Licence_Model_Release()
            ' The roaming application-data path is joined to the file name by plain concatenation,
            ' so the path must end with a separator.
            _CEngineRef.SaveConfigProperties(_strUSER_APPDATA_ROAMING_CGEN_PATH & "defaultconfig.ccg")
            ' The current engine Units value is passed in with the path. This file holds structure
            ' parameters, not the layer stack.
            _impedanceStructures.SaveStructureParamFile(_strUSER_APPDATA_ROAMING_CGEN_PATH & "structures.svf", _CEngineRef.Units) ' Save the default System Parameter file, not the stack
            SaveApplicationSetting_Form_Metrics()
        Else
            e.Cancel = True
        End If
    End Sub
    Private Sub frmMain_SizeChanged(sender As System.Object, e As System.EventArgs)
        ' DoEvents lets pending resize and layout messages run first, so the coupon is centred
        ' against the new client size.
        System.Windows.Forms.Application.DoEvents()
        _graphicsSurface.CenterCouponInView()
    End Sub
    ''' <summary>
    ''' Flips Panel1 of SplitContainerLeftPanel between collapsed and shown. The button holds no
    ''' state of its own, so the panel's current collapsed state decides the new one.
    ''' </summary>
    Private Sub ToolStripButton_Toggle_Stack_Panel_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_Toggle_Stack_Panel.Click
        If Not Me.SplitContainerLeftPanel.Panel1Collapsed Then 'Open
            Me.SplitContainerLeftPanel.Panel1Collapsed = True
        Else            'current setting is closed'
            Me.SplitContainerLeftPanel.Panel1Collapsed = False
        End If
    End Sub
    ''' <summary>
    ''' Same flip for Panel2 of the same split container, so the two left-panel halves can each be
    ''' hidden separately.
    ''' </summary>
    Private Sub ToolStripButton_Toggle_Structures_Panel_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_Toggle_Structures_Panel.Click
        If Not Me.SplitContainerLeftPanel.Panel2Collapsed Then 'Open
            Me.SplitContainerLeftPanel.Panel2Collapsed = True
        Else            'current setting is closed'
            Me.SplitContainerLeftPanel.Panel2Collapsed = False
        End If
    End Sub
    ''' <summary>
    ''' Same flip applied to Panel1 of SplitContainerMain.
    ''' </summary>
    Private Sub ToolStripButton4_Toggle_Left_Panel_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton4_Toggle_Left_Panel.Click
        If Not Me.SplitContainerMain.Panel1Collapsed Then 'Open
            Me.SplitContainerMain.Panel1Collapsed = True
        Else            'current setting is closed'
            Me.SplitContainerMain.Panel1Collapsed = False
        End If
    End Sub
    ''' <summary>
    ''' The zoom, rotate, data box, project, probe and properties buttons have no logic of their
    ''' own; each forwards to the named form routine.
    ''' </summary>
    Private Sub ToolStripButton_ZoomIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_ZoomIn.Click
        ZoomIn()
    End Sub
    Private Sub ToolStripButton_ZoomOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_ZoomOut.Click
        ZoomOut()
    End Sub
    Private Sub ToolStripButton_RotateView90CW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_RotateView90CW.Click
        RotateView90CW()
    End Sub
    Private Sub ToolStripButton_ToggleCouponViewDataBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_ToggleCouponViewDataBox.Click
        Toggle_Coupon_View_DataBox()
    End Sub
    ''' <summary>
    ''' Brings the Coupon View menu item's check state into line with the button before showing or
    ''' hiding the ruler. An Indeterminate state matches neither branch, so the menu and ruler stay
    ''' as they are.
    ''' </summary>
    Private Sub ToolStripButton_RulerTool_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_RulerTool.Click
        If ToolStripButton_RulerTool.CheckState = CheckState.Checked Then
            Me.MenuItem_CouponView_RulerTool.CheckState = CheckState.Checked
            Display_RulerTool(True)
        ElseIf ToolStripButton_RulerTool.CheckState = CheckState.Unchecked Then
            Me.MenuItem_CouponView_RulerTool.CheckState = CheckState.Unchecked
            Display_RulerTool(False)
        End If
    End Sub
    Private Sub ToolStripButton_RotateView90CCW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_RotateView90CCW.Click
        RotateView90CCW()
    End Sub
    Private Sub ToolStripButton_ZoomExtents_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_ZoomExtents.Click
        ZoomExtents()
    End Sub
    Private Sub ToolStripButton_ZoomTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_ZoomTo.Click
        ZoomTo()
    End Sub
    Private Sub ToolStripButton_NewProject_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_NewProject.Click
        NewCouponProject()
    End Sub
    Private Sub ToolStripButton_DefineProbes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_DefineProbes.Click
        Display_DefineProbesForm()
    End Sub
    Private Sub ToolStripButton_CouponProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton_CouponProperties.Click
        Display_CouponPropertiesForm()
    End Sub
    ''' <summary>
    ''' Enabled and Visible change together, so the two mixed-layer switch items are either fully
    ''' usable or absent from the stack context menu.
    ''' </summary>
    Private Sub ToggleMixedLayerProcessingMenuItems(pblnEnable As Boolean)
        If pblnEnable = True Then
            Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal.Enabled = True
            Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane.Enabled = True
            Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal.Visible = True
            Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane.Visible = True
        Else ' => False
            Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal.Enabled = False
            Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane.Enabled = False
            Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal.Visible = False
            Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane.Visible = False
        End If
    End Sub
    ''' <summary>
    ''' Each style handler is wired to both a toolbar button and a Tools menu item. The structure
    ''' prompt gets the target style and runs before generation, so any structures it enables are in
    ''' place when the coupon is built.
    ''' </summary>
    Private Sub ToolStripButton_Generate_Style_01_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_Generate_Style_01.Click, MenuItem_Tools_GenerateCoupon_Style1.Click

        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE1) 'Coupon2
        ' The wait cursor is set, and DoEvents lets it appear on screen before generation starts.
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Generate_Coupon_Style_01()
        ' After generation, the properties tab, the view extents and the stack grid are refreshed
        ' to match the new coupon.
        UpdatePropertiesFormTab_StyleUsed()
        _graphicsSurface.ZoomExtents()
        Me.Cursor = Cursors.Default
        ' Style 1 shows the mixed-layer switch items in the stack context menu.
        ToggleMixedLayerProcessingMenuItems(True)
        LoadStackInDataGrid()
        ' Validation runs last, after the stack grid has been reloaded, and False is passed for
        ' this first pass.
        ValidateStructuresAndLayers(False) 'Do first Pass at Validation
    End Sub
    Private Sub ToolStripButton_Generate_Style_01M_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_Generate_Style_01M.Click, MenuItem_Tools_GenerateCoupon_Style1M.Click

        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE1M) 'Coupon2M
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Generate_Coupon_Style_01M()
        UpdatePropertiesFormTab_StyleUsed()
        _graphicsSurface.ZoomExtents()
        Me.Cursor = Cursors.Default
        ' Style 1M is the only style here that passes False, so it hides both mixed-layer switch
        ' items; every other style passes True.
        ToggleMixedLayerProcessingMenuItems(False)
        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False) 'Do first Pass at Validation
    End Sub
    Private Sub ToolStripButton_Generate_Style_02_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_Generate_Style_02.Click, MenuItem_Tools_GenerateCoupon_Style2.Click

        ' Style 2 runs the same prompt, generate, refresh and validate sequence with its own
        ' eCOUPONSTYLE value.
        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE2) 'Legacy Style 2
        Me.Cursor = Cursors.WaitCursor
        Generate_Coupon_Style_02()
        UpdatePropertiesFormTab_StyleUsed()
        ' Zooming to extents after generation fits the whole new coupon in the view.
        _graphicsSurface.ZoomExtents()
        Me.Cursor = Cursors.Default
        ToggleMixedLayerProcessingMenuItems(True)
        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False) 'Do first Pass at Validation
    End Sub
    Private Sub ToolStripButton_Generate_Style_03_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_Generate_Style_03.Click, MenuItem_Tools_GenerateCoupon_Style3.Click

        ' Styles 3 and 4 repeat the Style 1 sequence, each passing its own eCOUPONSTYLE value to
        ' the prompt.
        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE3) 'Legacy Style 3
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Generate_Coupon_Style_03()
        UpdatePropertiesFormTab_StyleUsed()
        _graphicsSurface.ZoomExtents()
        Me.Cursor = Cursors.Default
        ToggleMixedLayerProcessingMenuItems(True)
        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False) 'Do first Pass at Validation
    End Sub
    Private Sub ToolStripButton_Generate_Style_04_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_Generate_Style_04.Click, MenuItem_Tools_GenerateCoupon_Style4.Click

        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE4) 'Legacy Style 4
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Generate_Coupon_Style_04()
        UpdatePropertiesFormTab_StyleUsed()
        _graphicsSurface.ZoomExtents()
        Me.Cursor = Cursors.Default
        ToggleMixedLayerProcessingMenuItems(True)
        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False) 'Do first Pass at Validation
    End Sub
    Private Sub ToolStripButton_Generate_Style_SMA_01_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_Generate_Style_SMA_01.Click, MenuItem_Tools_GenerateCoupon_Style_SMA1.Click
        ' The SMA styles use the same sequence. The eCOUPONSTYLE value given to the prompt is the
        ' one matching the generator called two lines later.
        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE_SMA_1) 'Legacy Style SMA
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Generate_Coupon_Style_SMA_01()
        UpdatePropertiesFormTab_StyleUsed()
        _graphicsSurface.ZoomExtents()
        Me.Cursor = Cursors.Default
        ToggleMixedLayerProcessingMenuItems(True)
        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False) 'Do first Pass at Validation
    End Sub
    Private Sub ToolStripButton_Generate_Style_SMA_02_Click(sender As System.Object, e As System.EventArgs) Handles ToolStripButton_Generate_Style_SMA_02.Click, MenuItem_Tools_GenerateCoupon_Style_SMA2.Click
        ' The second SMA style differs from the first only in its eCOUPONSTYLE value and generator
        ' call; the mixed-layer items stay visible.
        AskToEnableAllStructuresBeforeSwitchingStyles(eCOUPONSTYLE.STYLE_SMA_2) 'Legacy Style SMA
        Me.Cursor = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        Generate_Coupon_Style_SMA_02()
        UpdatePropertiesFormTab_StyleUsed()
        _graphicsSurface.ZoomExtents()
        Me.Cursor = Cursors.Default
        ToggleMixedLayerProcessingMenuItems(True)
        LoadStackInDataGrid()
        ValidateStructuresAndLayers(False) 'Do first Pass at Validation
    End Sub

End Class
