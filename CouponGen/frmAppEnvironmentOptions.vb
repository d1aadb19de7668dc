' Lets the user view and change application options: message and overlay flags, opacities, the
' number of recent-file entries and sixteen display colours. Every value is read from and written
' to CApplicationSettings by string key. When a value is missing or empty it falls back to a
' default, and the non-colour readers write that default back at once. Colours are copied into
' private fields while the form is built, edited there through the list box, colour dialog and
' default buttons, and written back only by the Close button, together with the control values.
' The localized list-box captions are also the keys that map a selection to its colour field.
Imports ApplicationSettings.MConstants


Public Class frmAppEnvironmentOptions

    ''' <summary>
    ''' Engine passed to the constructor and kept for the life of the form.
    ''' </summary>
    Private _CEngineRef As CouponEngine.CCouponEngine
    ''' <summary>
    ''' Settings store that every Read_* method, the colour loader and Apply_All_Settings read and
    ''' write by key. Each instance of the form creates its own.
    ''' </summary>
    Private _regApplicationSettings As New ApplicationSettings.CApplicationSettings
    Private Const _blnTrue As Boolean = True
    Private Const _blnFalse As Boolean = False
    ''' <summary>
    ''' Loaded by assembly name while the field initializers run, which is before
    ''' InitializeComponent. If the resource assembly is missing, constructing the form fails.
    ''' </summary>
    Private ReadOnly _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    ''' <summary>
    ''' GetString on this manager looks up the current UI culture, so the captions below follow the
    ''' user's language.
    ''' </summary>
    Private ReadOnly _locStringResource As New System.Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)

    ''' <summary>
    ''' Captions shown in ListBox_Color_Items. Each caption is also the Case value that picks a
    ''' colour field in LoadColorSetting_For_Item, btnCustomColor_Click and btnDefaultColors_Click,
    ''' so the sixteen texts must differ. If the two ruler-point captions were equal, selecting
    ''' either would always hit RulerPoint1, whose Case comes first. GetString returns Nothing for a
    ''' missing key, and ListBox Items.Add rejects Nothing.
    ''' </summary>
    Private _strColorItem_CouponViewBackground As String = _locStringResource.GetString("STR_COLOR_OPTION_COUPON_VIEW_BACKGOUND")
    Private _strColorItem_Databox_Background As String = _locStringResource.GetString("STR_COLOR_OPTION_DATA_BOX_BACKGROUND")
    Private _strColorItem_RulerLine As String = _locStringResource.GetString("STR_COLOR_OPTION_RULER_LINE")
    Private _strColorItem_RulerPoint1 As String = _locStringResource.GetString("STR_COLOR_OPTION_RULER_POINT_1")
    Private _strColorItem_RulerPoint2 As String = _locStringResource.GetString("STR_COLOR_OPTION_RULER_POINT_2")
    Private _strColorItem_PositionCoordinateText As String = _locStringResource.GetString("STR_COLOR_OPTION_POSITION_COORD_TEXT")
    Private _strColorItem_StructureHighlight As String = _locStringResource.GetString("STR_COLOR_OPTION_STRUCTURE_HIGHLIGHT")
    Private _strColorItem_Copper As String = _locStringResource.GetString("STR_COLOR_OPTION_COPPER")
    Private _strColorItem_Copper_Ground1 As String = _locStringResource.GetString("STR_COLOR_OPTION_COPPER_GROUND1")
    Private _strColorItem_Copper_Ground2 As String = _locStringResource.GetString("STR_COLOR_OPTION_COPPER_GROUND2")
    Private _strColorItem_Copper_Ground3 As String = _locStringResource.GetString("STR_COLOR_OPTION_COPPER_GROUND3")
    Private _strColorItem_CopperThieving As String = _locStringResource.GetString("STR_COLOR_OPTION_COPPER_THIEVING")
    Private _strColorItem_Ident As String = _locStringResource.GetString("STR_COLOR_OPTION_IDENT")
    Private _strColorItem_Hole As String = _locStringResource.GetString("STR_COLOR_OPTION_HOLE")
    Private _strColorItem_AntiPad As String = _locStringResource.GetString("STR_COLOR_OPTION_ANTIPAD")
    Private _strColorItem_CouponOutline As String = _locStringResource.GetString("STR_COLOR_OPTION_COUPON_OUTLINE")

    ''' <summary>
    ''' Working copies of the sixteen colours. They start from the stored settings and change as the
    ''' user edits. They reach the settings store only in Apply_All_Settings, so closing the form
    ''' any way other than btnClose drops colour edits.
    ''' </summary>
    Private _clrColorItem_CouponViewBackground As Color
    Private _clrColorItem_Databox_Background As Color
    Private _clrColorItem_RulerLine As Color
    Private _clrColorItem_RulerPoint1 As Color
    Private _clrColorItem_RulerPoint2 As Color
    Private _clrColorItem_PositionCoordinateText As Color
    Private _clrColorItem_StructureHighlight As Color
    Private _clrColorItem_Copper As Color
    Private _clrColorItem_CopperGround1 As Color
    Private _clrColorItem_CopperGround2 As Color
    Private _clrColorItem_CopperGround3 As Color
    Private _clrColorItem_CopperThieving As Color
    Private _clrColorItem_Ident As Color
    Private _clrColorItem_Hole As Color
    Private _clrColorItem_AntiPad As Color
    Private _clrColorItem_CouponOutline As Color

    ''' <summary>
    ''' pCE is declared ByRef but is only copied into _CEngineRef. InitializeComponent must run
    ''' first because every later step uses designer controls.
    ''' </summary>
    Public Sub New(ByRef pCE As CouponEngine.CCouponEngine)
        MyBase.New()

        InitializeComponent()
        _CEngineRef = pCE
        ' Must come before the colour load and the final refresh, because the refresh reads
        ' SelectedItem, which exists only after the list is filled and an index is set.
        PopulateColorsListBox()
        ' Fills the sixteen fields. Until this runs they hold the default Color value, which is
        ' what the swatch showed when PopulateColorsListBox selected the first item.
        LoadColorSettings_to_Temporary_Storage()
        ' SelectedItem here is the Copper caption at index 0, so the swatch opens on the stored or
        ' default copper colour.
        LoadColorSetting_For_Item(ListBox_Color_Items.SelectedItem.ToString)
    End Sub

    ''' <summary>
    ''' Reads the non-colour settings into their controls after the constructor has run. Each reader
    ''' writes its default back to the store when the key is empty, so just opening the dialog can
    ''' add keys. Assigning track bar values here also runs their ValueChanged handlers, which fill
    ''' the percentage labels.
    ''' </summary>
    Private Sub frmAppEnvironmentOptions_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Read_Scrubber_Message_Setting()
        Read_Cu_Thieving_Exclusion_Overlay_Setting()
        Read_Delete_Structures_On_Layer_Delete_Message_Setting()
        Read_Loss_Coupons_Message_Setting()
        Read_Zoom_Effects_Setting()
        Read_Databox_Opacity_Setting()
        Read_RulerTool_Opacity_Setting()
        Read_Number_Of_MRU_Entries_Setting()
        Read_Zoom_Effects_Setting()
    End Sub

    ''' <summary>
    ''' The Add order sets list positions independently of field order. Index 0 is Copper and index
    ''' 15 is the position-coordinate text, so selecting index 0, as the constructor and
    ''' btnAllDefaults_Click do, shows Copper.
    ''' </summary>
    Private Sub PopulateColorsListBox()
        ListBox_Color_Items.Items.Add(_strColorItem_Copper)
        ListBox_Color_Items.Items.Add(_strColorItem_Copper_Ground1)
        ListBox_Color_Items.Items.Add(_strColorItem_Copper_Ground2)
        ListBox_Color_Items.Items.Add(_strColorItem_Copper_Ground3)
        ListBox_Color_Items.Items.Add(_strColorItem_CopperThieving)
        ListBox_Color_Items.Items.Add(_strColorItem_Ident)
        ListBox_Color_Items.Items.Add(_strColorItem_Hole)
        ListBox_Color_Items.Items.Add(_strColorItem_AntiPad)
        ListBox_Color_Items.Items.Add(_strColorItem_CouponOutline)
        ListBox_Color_Items.Items.Add(_strColorItem_StructureHighlight)
        ListBox_Color_Items.Items.Add(_strColorItem_CouponViewBackground)
        ListBox_Color_Items.Items.Add(_strColorItem_Databox_Background)
        ListBox_Color_Items.Items.Add(_strColorItem_RulerLine)
        ListBox_Color_Items.Items.Add(_strColorItem_RulerPoint1)
        ListBox_Color_Items.Items.Add(_strColorItem_RulerPoint2)
        ListBox_Color_Items.Items.Add(_strColorItem_PositionCoordinateText)
        ' Setting SelectedIndex raises SelectedIndexChanged, and the constructor refreshes
        ' Panel_Color once the colours are loaded. The custom-colour and default buttons read
        ' SelectedItem, which is set from here on.
        ListBox_Color_Items.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Each colour is stored as the decimal text of Color.ToArgb, a signed 32-bit packed ARGB
    ''' value, and Color.FromArgb(Integer) unpacks it. For example, opaque red is written as -65536,
    ''' and CInt plus FromArgb read it back as opaque red. An empty or absent value takes the
    ''' matching default from MConstants; unlike the other readers, this method does not write that
    ''' default back, and Apply_All_Settings stores it later. Non-numeric text makes CInt throw
    ''' InvalidCastException, which stops the form from being constructed.
    ''' </summary>
    Private Sub LoadColorSettings_to_Temporary_Storage()
        Dim strColor As String = ""

        ' Key names must match those in Apply_All_Settings character for character, including this
        ' spelling. If they differ, the default is read every time while edits are saved under the
        ' other key.
        strColor = _regApplicationSettings.GetAppSettingValue("Color_Coupon_View_Backgound")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_CouponViewBackground = _clrDEFAULT_COLOR_COUPON_VIEW_BACKGROUND
        Else
            ' FromArgb keeps the alpha byte, so a stored translucent colour comes back
            ' translucent.
            _clrColorItem_CouponViewBackground = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Data_Box_Background")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_Databox_Background = _clrDEFAULT_COLOR_DATABOX_BACKGROUND
        Else
            _clrColorItem_Databox_Background = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Ruler_Line")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_RulerLine = _clrDEFAULT_COLOR_RULER_LINE
        Else
            _clrColorItem_RulerLine = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Ruler_Point_1")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_RulerPoint1 = _clrDEFAULT_COLOR_RULER_POINT_1
        Else
            _clrColorItem_RulerPoint1 = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Ruler_Point_2")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_RulerPoint2 = _clrDEFAULT_COLOR_RULER_POINT_2
        Else
            _clrColorItem_RulerPoint2 = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Position_Coordinate_Text")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_PositionCoordinateText = _clrDEFAULT_COLOR_POSITION_COORDINATE_TEXT
        Else
            _clrColorItem_PositionCoordinateText = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Structure_Highlight")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_StructureHighlight = _clrDEFAULT_COLOR_STRUCTURE_HIGHLIGHT
        Else
            _clrColorItem_StructureHighlight = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Copper")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_Copper = _clrDEFAULT_COLOR_COPPER
        Else
            _clrColorItem_Copper = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Copper_Ground1")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_CopperGround1 = _clrDEFAULT_COLOR_COPPER_GROUND1
        Else
            _clrColorItem_CopperGround1 = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Copper_Ground2")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_CopperGround2 = _clrDEFAULT_COLOR_COPPER_GROUND2
        Else
            _clrColorItem_CopperGround2 = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Copper_Ground3")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_CopperGround3 = _clrDEFAULT_COLOR_COPPER_GROUND3
        Else
            _clrColorItem_CopperGround3 = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Copper_Thieving")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_CopperThieving = _clrDEFAULT_COLOR_COPPER_THIEVING
        Else
            _clrColorItem_CopperThieving = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Ident")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_Ident = _clrDEFAULT_COLOR_IDENT
        Else
            _clrColorItem_Ident = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Color_Hole")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_Hole = _clrDEFAULT_COLOR_HOLE
        Else
            _clrColorItem_Hole = Color.FromArgb(CInt(strColor))
        End If

        ' These two keys have no Color_ prefix and one contains a space. Apply_All_Settings writes
        ' them exactly as written here, which is what lets them round-trip.
        strColor = _regApplicationSettings.GetAppSettingValue("Anti_Pad")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_AntiPad = _clrDEFAULT_COLOR_ANTIPAD
        Else
            _clrColorItem_AntiPad = Color.FromArgb(CInt(strColor))
        End If

        strColor = _regApplicationSettings.GetAppSettingValue("Coupon Outline")

        If String.IsNullOrEmpty(strColor) Then
            _clrColorItem_CouponOutline = _clrDEFAULT_COLOR_COUPON_OUTLINE
        Else
            _clrColorItem_CouponOutline = Color.FromArgb(CInt(strColor))
        End If
    End Sub

    ''' <summary>
    ''' Defaults to True and writes the default back at once when the key is empty. CBool accepts
    ''' the True/False text written by Boolean.ToString, and also numeric text, where zero means
    ''' False. Any other text throws InvalidCastException during Load.
    ''' </summary>
    Private Sub Read_Loss_Coupons_Message_Setting()
        Dim strDisplayLossCouponsSetting As String = ""
        Dim blnDisplayLossCouponsSetting As Boolean = False

        strDisplayLossCouponsSetting = _regApplicationSettings.GetAppSettingValue("Display_Loss_Coupons_Message")

        If String.IsNullOrEmpty(strDisplayLossCouponsSetting) Then
            blnDisplayLossCouponsSetting = True
            _regApplicationSettings.SetAppSettingValue("Display_Loss_Coupons_Message", blnDisplayLossCouponsSetting.ToString)
        Else
            blnDisplayLossCouponsSetting = CBool(strDisplayLossCouponsSetting)
        End If

        chk_Display_Loss_Coupons_Message.Checked = blnDisplayLossCouponsSetting

    End Sub

    ''' <summary>
    ''' Reads three related settings with one reused string: the overlay flag (default False),
    ''' combined drawing (default True) and the overlay opacity percent (default 20). Each default
    ''' is written back as soon as it is chosen.
    ''' </summary>
    Private Sub Read_Cu_Thieving_Exclusion_Overlay_Setting()
        Dim strDisplayOverlaySetting As String = ""
        Dim blnDisplayOverlaySetting As Boolean = False
        Dim iOverlayOpacitySetting As Integer = 0

        strDisplayOverlaySetting = _regApplicationSettings.GetAppSettingValue("Display_CU_Thieving_Exclusion_Overlay")

        If String.IsNullOrEmpty(strDisplayOverlaySetting) Then
            blnDisplayOverlaySetting = False
            _regApplicationSettings.SetAppSettingValue("Display_CU_Thieving_Exclusion_Overlay", blnDisplayOverlaySetting.ToString)
        Else
            blnDisplayOverlaySetting = CBool(strDisplayOverlaySetting)
        End If

        chk_CopperThieving_Display_Exclusion_Overlay.Checked = blnDisplayOverlaySetting

        ' Reusing the string is fine because the first flag has already been copied into its check
        ' box.
        strDisplayOverlaySetting = _regApplicationSettings.GetAppSettingValue("CU_Thieving_Exclusion_Overlay_Combined_Draw")

        If String.IsNullOrEmpty(strDisplayOverlaySetting) Then
            blnDisplayOverlaySetting = True
            _regApplicationSettings.SetAppSettingValue("CU_Thieving_Exclusion_Overlay_Combined_Draw", blnDisplayOverlaySetting.ToString)
        Else
            blnDisplayOverlaySetting = CBool(strDisplayOverlaySetting)
        End If

        chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw.Checked = blnDisplayOverlaySetting


        strDisplayOverlaySetting = _regApplicationSettings.GetAppSettingValue("CU_Thieving_Exclusion_Overlay_Opacity")

        If String.IsNullOrEmpty(strDisplayOverlaySetting) Then
            iOverlayOpacitySetting = 20
            _regApplicationSettings.SetAppSettingValue("CU_Thieving_Exclusion_Overlay_Opacity", iOverlayOpacitySetting.ToString)
        Else
            iOverlayOpacitySetting = CInt(strDisplayOverlaySetting)
        End If

        ' A stored value outside the track bar's Minimum to Maximum range makes this assignment
        ' throw ArgumentOutOfRangeException. The same applies to the other track bars and to the
        ' MRU spinner.
        TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity.Value = iOverlayOpacitySetting

    End Sub

    ''' <summary>
    ''' Defaults to True, so the help message is shown until the user turns it off here.
    ''' </summary>
    Private Sub Read_Scrubber_Message_Setting()

        Dim strDisplayScrubberSetting As String = ""
        Dim blnDisplayScrubberSetting As Boolean = False

        strDisplayScrubberSetting = _regApplicationSettings.GetAppSettingValue("Display_Scrubber_Help_Msg_On_Property_Form_Load")

        If String.IsNullOrEmpty(strDisplayScrubberSetting) Then
            blnDisplayScrubberSetting = True
            _regApplicationSettings.SetAppSettingValue("Display_Scrubber_Help_Msg_On_Property_Form_Load", blnDisplayScrubberSetting.ToString)
        Else
            blnDisplayScrubberSetting = CBool(strDisplayScrubberSetting)
        End If

        chk_Display_Scrubber_Dialog_On_PropertiesForm_Load.Checked = blnDisplayScrubberSetting

    End Sub

    ''' <summary>
    ''' Defaults to True, using the same read, default and write-back pattern as the other flags.
    ''' </summary>
    Private Sub Read_Delete_Structures_On_Layer_Delete_Message_Setting()

        Dim strDisplaySetting As String = ""
        Dim blnDisplaySetting As Boolean = False

        strDisplaySetting = _regApplicationSettings.GetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete")

        If String.IsNullOrEmpty(strDisplaySetting) Then
            blnDisplaySetting = True
            _regApplicationSettings.SetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete", blnDisplaySetting.ToString)
        Else
            blnDisplaySetting = CBool(strDisplaySetting)
        End If

        chk_Display_Delete_Structure_Warning_On_Layer_Delete.Checked = blnDisplaySetting

    End Sub

    ''' <summary>
    ''' Defaults to False, so zoom effects stay off until they are enabled here.
    ''' </summary>
    Private Sub Read_Zoom_Effects_Setting()

        Dim strDisplaySetting As String = ""
        Dim blnDisplaySetting As Boolean = False

        strDisplaySetting = _regApplicationSettings.GetAppSettingValue("Zoom_Effects_On")

        If String.IsNullOrEmpty(strDisplaySetting) Then
            blnDisplaySetting = False
            _regApplicationSettings.SetAppSettingValue("Zoom_Effects_On", blnDisplaySetting.ToString)
        Else
            blnDisplaySetting = CBool(strDisplaySetting)
        End If

        chk_ZoomEffects.Checked = blnDisplaySetting

    End Sub

    ''' <summary>
    ''' Defaults to 78 percent. The ValueChanged handler turns the track bar value into label text
    ''' such as 78%.
    ''' </summary>
    Private Sub Read_Databox_Opacity_Setting()
        Dim strValue As String = ""
        Dim iOpacity As Integer = 0

        strValue = _regApplicationSettings.GetAppSettingValue("Databox_Opacity_Percent")

        If String.IsNullOrEmpty(strValue) Then
            iOpacity = 78
            _regApplicationSettings.SetAppSettingValue("Databox_Opacity_Percent", iOpacity.ToString)
        Else
            iOpacity = CInt(strValue)
        End If

        TrackBar_DataBoxOpacity.Value = iOpacity

    End Sub

    ''' <summary>
    ''' Defaults to 40 percent, stored under the Ruler_Tool_Percent key that Apply_All_Settings also
    ''' writes.
    ''' </summary>
    Private Sub Read_RulerTool_Opacity_Setting()
        Dim strValue As String = ""
        Dim iOpacity As Integer = 0

        strValue = _regApplicationSettings.GetAppSettingValue("Ruler_Tool_Percent")

        If String.IsNullOrEmpty(strValue) Then
            iOpacity = 40
            _regApplicationSettings.SetAppSettingValue("Ruler_Tool_Percent", iOpacity.ToString)
        Else
            iOpacity = CInt(strValue)
        End If

        TrackBar_RulerToolOpacity.Value = iOpacity

    End Sub

    ''' <summary>
    ''' Defaults to 15 entries. The Integer widens to Decimal for NumericUpDown.Value, and
    ''' Apply_All_Settings converts it back with CInt.
    ''' </summary>
    Private Sub Read_Number_Of_MRU_Entries_Setting()

        Dim strValue As String = ""
        Dim inumEntries As Integer = 0

        strValue = _regApplicationSettings.GetAppSettingValue("Number_Of_MRU_Entries")

        If String.IsNullOrEmpty(strValue) Then
            inumEntries = 15
            _regApplicationSettings.SetAppSettingValue("Number_Of_MRU_Entries", inumEntries.ToString)
        Else
            inumEntries = CInt(strValue)
        End If

        NumericUpDown_NumberOf_MRU_Entries.Value = inumEntries

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Apply_All_Settings runs before Close. Closing any other way, such as with the title-bar
        ' button, skips it and discards the edits, although defaults written during Load stay
        ' stored.
        Apply_All_Settings()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Writes every control value and colour field back to the store, whether or not it changed.
    ''' Flags are stored as True or False text so the readers' CBool calls accept them. Numbers are
    ''' stored as decimal text, and colours as the ToArgb text that
    ''' LoadColorSettings_to_Temporary_Storage parses.
    ''' </summary>
    Private Sub Apply_All_Settings()
        If chk_Display_Scrubber_Dialog_On_PropertiesForm_Load.Checked = True Then
            _regApplicationSettings.SetAppSettingValue("Display_Scrubber_Help_Msg_On_Property_Form_Load", True.ToString())
        Else
            _regApplicationSettings.SetAppSettingValue("Display_Scrubber_Help_Msg_On_Property_Form_Load", False.ToString())
        End If

        If chk_Display_Loss_Coupons_Message.Checked = True Then
            _regApplicationSettings.SetAppSettingValue("Display_Loss_Coupons_Message", True.ToString())
        Else
            _regApplicationSettings.SetAppSettingValue("Display_Loss_Coupons_Message", False.ToString())
        End If

        If chk_CopperThieving_Display_Exclusion_Overlay.Checked = True Then
            _regApplicationSettings.SetAppSettingValue("Display_CU_Thieving_Exclusion_Overlay", True.ToString())
        Else
            _regApplicationSettings.SetAppSettingValue("Display_CU_Thieving_Exclusion_Overlay", False.ToString())
        End If

        If chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw.Checked = True Then
            _regApplicationSettings.SetAppSettingValue("CU_Thieving_Exclusion_Overlay_Combined_Draw", True.ToString())
        Else
            _regApplicationSettings.SetAppSettingValue("CU_Thieving_Exclusion_Overlay_Combined_Draw", False.ToString())
        End If


        ' The copper-thieving overlay opacity is the only track bar saved in this block; the data
        ' box and ruler opacities are saved after the colours.
        Dim iOpacity As Integer = TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity.Value
        _regApplicationSettings.SetAppSettingValue("CU_Thieving_Exclusion_Overlay_Opacity", iOpacity.ToString())

        If chk_Display_Delete_Structure_Warning_On_Layer_Delete.Checked = True Then
            _regApplicationSettings.SetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete", True.ToString())
        Else
            _regApplicationSettings.SetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete", False.ToString())
        End If

        If chk_ZoomEffects.Checked = True Then
            _regApplicationSettings.SetAppSettingValue("Zoom_Effects_On", True.ToString())
        Else
            _regApplicationSettings.SetAppSettingValue("Zoom_Effects_On", False.ToString())
        End If

        ' NumericUpDown.Value is a Decimal, and CInt rounds it to the nearest integer with halves
        ' going to even, so a fractional 2.5 would be stored as 2.
        Dim iNumberMRU As Integer = CInt(NumericUpDown_NumberOf_MRU_Entries.Value)
        _regApplicationSettings.SetAppSettingValue("Number_Of_MRU_Entries", iNumberMRU.ToString())

        ' These key strings repeat those in LoadColorSettings_to_Temporary_Storage. Changing one
        ' side alone would put load and save on different keys.
        _regApplicationSettings.SetAppSettingValue("Color_Coupon_View_Backgound", _clrColorItem_CouponViewBackground.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Data_Box_Background", _clrColorItem_Databox_Background.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Ruler_Line", _clrColorItem_RulerLine.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Ruler_Point_1", _clrColorItem_RulerPoint1.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Ruler_Point_2", _clrColorItem_RulerPoint2.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Position_Coordinate_Text", _clrColorItem_PositionCoordinateText.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Structure_Highlight", _clrColorItem_StructureHighlight.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Copper", _clrColorItem_Copper.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Copper_Ground1", _clrColorItem_CopperGround1.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Copper_Ground2", _clrColorItem_CopperGround2.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Copper_Ground3", _clrColorItem_CopperGround3.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Copper_Thieving", _clrColorItem_CopperThieving.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Ident", _clrColorItem_Ident.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Color_Hole", _clrColorItem_Hole.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Anti_Pad", _clrColorItem_AntiPad.ToArgb.ToString)
        _regApplicationSettings.SetAppSettingValue("Coupon Outline", _clrColorItem_CouponOutline.ToArgb.ToString)

        ' Opacities are saved directly from the track bars, as the same integers the readers load
        ' with CInt.
        _regApplicationSettings.SetAppSettingValue("Databox_Opacity_Percent", TrackBar_DataBoxOpacity.Value.ToString)
        _regApplicationSettings.SetAppSettingValue("Ruler_Tool_Percent", TrackBar_RulerToolOpacity.Value.ToString)
    End Sub

    ''' <summary>
    ''' Maps a list caption to its working colour and paints Panel_Color with it. The field is only
    ''' read here, never written. There is no Case Else, so a caption that matches no Case leaves
    ''' the swatch unchanged.
    ''' </summary>
    Private Sub LoadColorSetting_For_Item(ByVal pstrItemName As String)
        Select Case pstrItemName
            Case _strColorItem_CouponViewBackground
                Panel_Color.BackColor = _clrColorItem_CouponViewBackground
            Case _strColorItem_Databox_Background
                Panel_Color.BackColor = _clrColorItem_Databox_Background
            Case _strColorItem_RulerLine
                Panel_Color.BackColor = _clrColorItem_RulerLine
            Case _strColorItem_RulerPoint1
                Panel_Color.BackColor = _clrColorItem_RulerPoint1
            Case _strColorItem_RulerPoint2
                Panel_Color.BackColor = _clrColorItem_RulerPoint2
            Case _strColorItem_PositionCoordinateText
                Panel_Color.BackColor = _clrColorItem_PositionCoordinateText
            Case _strColorItem_StructureHighlight
                Panel_Color.BackColor = _clrColorItem_StructureHighlight
            Case _strColorItem_Copper
                Panel_Color.BackColor = _clrColorItem_Copper
            Case _strColorItem_Copper_Ground1
                Panel_Color.BackColor = _clrColorItem_CopperGround1
            Case _strColorItem_Copper_Ground2
                Panel_Color.BackColor = _clrColorItem_CopperGround2
            Case _strColorItem_Copper_Ground3
                Panel_Color.BackColor = _clrColorItem_CopperGround3
            Case _strColorItem_CopperThieving
                Panel_Color.BackColor = _clrColorItem_CopperThieving
            Case _strColorItem_Ident
                Panel_Color.BackColor = _clrColorItem_Ident
            Case _strColorItem_Hole
                Panel_Color.BackColor = _clrColorItem_Hole
            Case _strColorItem_AntiPad
                Panel_Color.BackColor = _clrColorItem_AntiPad
            Case _strColorItem_CouponOutline
                Panel_Color.BackColor = _clrColorItem_CouponOutline
        End Select
    End Sub

    ''' <summary>
    ''' Any change of selection, by mouse or keyboard, refreshes the swatch, so the panel shows the
    ''' colour of the selected item.
    ''' </summary>
    Private Sub ListBox_Color_Items_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListBox_Color_Items.SelectedIndexChanged
        ' SelectedItem is one of the caption strings added in PopulateColorsListBox, so its text
        ' matches a Case in LoadColorSetting_For_Item. This call needs an item to be selected,
        ' because SelectedItem is Nothing when none is.
        LoadColorSetting_For_Item(ListBox_Color_Items.SelectedItem.ToString)
    End Sub

    Private Sub TrackBar_DataBoxOpacity_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar_DataBoxOpacity.ValueChanged
        ' A value of 78 gives the label text 78%. This runs for code assignments in the readers as
        ' well as when the user scrolls.
        lblDataBoxOpacityValue.Text = CStr(TrackBar_DataBoxOpacity.Value) & "%"
    End Sub

    Private Sub TrackBar_RulerToolOpacity_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar_RulerToolOpacity.ValueChanged
        ' Same label format as the data box: 40 becomes 40%.
        lblRulerToolOpacityValue.Text = CStr(TrackBar_RulerToolOpacity.Value) & "%"
    End Sub

    ''' <summary>
    ''' The dialog is preloaded with the swatch colour. On Cancel nothing is assigned to the
    ''' selected item.
    ''' </summary>
    Private Sub btnCustomColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCustomColor.Click
        ' The caption is read before the modal dialog opens. The Select Case below uses it to pick
        ' the field to change.
        Dim strItemName As String = ListBox_Color_Items.SelectedItem.ToString()

        Dim clrColor As Color
        Using dlgColorPicker As New ColorDialog
            ' FullOpen shows the custom-colour section straight away, so any RGB value can be
            ' picked, not just the basic palette.
            dlgColorPicker.FullOpen = True
            dlgColorPicker.Color = Panel_Color.BackColor
            ' Returning from inside Using still disposes the dialog.
            If dlgColorPicker.ShowDialog() <> DialogResult.OK Then Return

            ' The colour is copied out before End Using disposes the dialog.
            clrColor = dlgColorPicker.Color
        End Using

        ' Same caption-to-field mapping as LoadColorSetting_For_Item. A caption added to the list
        ' needs a Case here, in that method and in btnDefaultColors_Click.
        Select Case strItemName
            Case _strColorItem_CouponViewBackground
                _clrColorItem_CouponViewBackground = clrColor
            Case _strColorItem_Databox_Background
                _clrColorItem_Databox_Background = clrColor
            Case _strColorItem_RulerLine
                _clrColorItem_RulerLine = clrColor
            Case _strColorItem_RulerPoint1
                _clrColorItem_RulerPoint1 = clrColor
            Case _strColorItem_RulerPoint2
                _clrColorItem_RulerPoint2 = clrColor
            Case _strColorItem_PositionCoordinateText
                _clrColorItem_PositionCoordinateText = clrColor
            Case _strColorItem_StructureHighlight
                _clrColorItem_StructureHighlight = clrColor
            Case _strColorItem_Copper
                _clrColorItem_Copper = clrColor
            Case _strColorItem_Copper_Ground1
                _clrColorItem_CopperGround1 = clrColor
            Case _strColorItem_Copper_Ground2
                _clrColorItem_CopperGround2 = clrColor
            Case _strColorItem_Copper_Ground3
                _clrColorItem_CopperGround3 = clrColor
            Case _strColorItem_CopperThieving
                _clrColorItem_CopperThieving = clrColor
            Case _strColorItem_Ident
                _clrColorItem_Ident = clrColor
            Case _strColorItem_Hole
                _clrColorItem_Hole = clrColor
            Case _strColorItem_AntiPad
                _clrColorItem_AntiPad = clrColor
            Case _strColorItem_CouponOutline
                _clrColorItem_CouponOutline = clrColor
        End Select

        ' The swatch is set after the field so both show the same colour.
        Panel_Color.BackColor = clrColor
    End Sub

    ''' <summary>
    ''' Restores only the selected item's colour to its MConstants default and repaints the swatch
    ''' in the same branch; other items keep their edits. The settings store is not touched until
    ''' Apply_All_Settings.
    ''' </summary>
    Private Sub btnDefaultColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefaultColors.Click

        Dim strItemName As String = ListBox_Color_Items.SelectedItem.ToString()

        Select Case strItemName
            Case _strColorItem_CouponViewBackground
                _clrColorItem_CouponViewBackground = _clrDEFAULT_COLOR_COUPON_VIEW_BACKGROUND
                Panel_Color.BackColor = _clrColorItem_CouponViewBackground
            Case _strColorItem_Databox_Background
                _clrColorItem_Databox_Background = _clrDEFAULT_COLOR_DATABOX_BACKGROUND
                Panel_Color.BackColor = _clrColorItem_Databox_Background
            Case _strColorItem_RulerLine
                _clrColorItem_RulerLine = _clrDEFAULT_COLOR_RULER_LINE
                Panel_Color.BackColor = _clrColorItem_RulerLine
            Case _strColorItem_RulerPoint1
                _clrColorItem_RulerPoint1 = _clrDEFAULT_COLOR_RULER_POINT_1
                Panel_Color.BackColor = _clrColorItem_RulerPoint1
            Case _strColorItem_RulerPoint2
                _clrColorItem_RulerPoint2 = _clrDEFAULT_COLOR_RULER_POINT_2
                Panel_Color.BackColor = _clrColorItem_RulerPoint2
            Case _strColorItem_PositionCoordinateText
                _clrColorItem_PositionCoordinateText = _clrDEFAULT_COLOR_POSITION_COORDINATE_TEXT
                Panel_Color.BackColor = _clrColorItem_PositionCoordinateText
            Case _strColorItem_StructureHighlight
                _clrColorItem_StructureHighlight = _clrDEFAULT_COLOR_STRUCTURE_HIGHLIGHT
                Panel_Color.BackColor = _clrColorItem_StructureHighlight
            Case _strColorItem_Copper
                _clrColorItem_Copper = _clrDEFAULT_COLOR_COPPER
                Panel_Color.BackColor = _clrColorItem_Copper
            Case _strColorItem_Copper_Ground1
                _clrColorItem_CopperGround1 = _clrDEFAULT_COLOR_COPPER_GROUND1
                Panel_Color.BackColor = _clrColorItem_CopperGround1
            Case _strColorItem_Copper_Ground2
                _clrColorItem_CopperGround2 = _clrDEFAULT_COLOR_COPPER_GROUND2
                Panel_Color.BackColor = _clrColorItem_CopperGround2
            Case _strColorItem_Copper_Ground3
                _clrColorItem_CopperGround3 = _clrDEFAULT_COLOR_COPPER_GROUND3
                Panel_Color.BackColor = _clrColorItem_CopperGround3
            Case _strColorItem_CopperThieving
                _clrColorItem_CopperThieving = _clrDEFAULT_COLOR_COPPER_THIEVING
                Panel_Color.BackColor = _clrColorItem_CopperThieving
            Case _strColorItem_Ident
                _clrColorItem_Ident = _clrDEFAULT_COLOR_IDENT
                Panel_Color.BackColor = _clrColorItem_Ident
            Case _strColorItem_Hole
                _clrColorItem_Hole = _clrDEFAULT_COLOR_HOLE
                Panel_Color.BackColor = _clrColorItem_Hole
            Case _strColorItem_AntiPad
                _clrColorItem_AntiPad = _clrDEFAULT_COLOR_ANTIPAD
                Panel_Color.BackColor = _clrColorItem_AntiPad
            Case _strColorItem_CouponOutline
                _clrColorItem_CouponOutline = _clrDEFAULT_COLOR_COUPON_OUTLINE
                Panel_Color.BackColor = _clrColorItem_CouponOutline
        End Select

    End Sub

    ''' <summary>
    ''' Resets every colour field to its default. Opacities, check boxes and the entry count keep
    ''' their values. Setting SelectedIndex refreshes the swatch only when the index changes.
    ''' </summary>
    Private Sub btnAllDefaults_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllDefaults.Click
        ' The fields are reset before the selection change so that any swatch refresh it triggers
        ' reads the defaults.
        _clrColorItem_CouponViewBackground = _clrDEFAULT_COLOR_COUPON_VIEW_BACKGROUND
        _clrColorItem_Databox_Background = _clrDEFAULT_COLOR_DATABOX_BACKGROUND
        _clrColorItem_RulerLine = _clrDEFAULT_COLOR_RULER_LINE
        _clrColorItem_RulerPoint1 = _clrDEFAULT_COLOR_RULER_POINT_1
        _clrColorItem_RulerPoint2 = _clrDEFAULT_COLOR_RULER_POINT_2
        _clrColorItem_PositionCoordinateText = _clrDEFAULT_COLOR_POSITION_COORDINATE_TEXT
        _clrColorItem_StructureHighlight = _clrDEFAULT_COLOR_STRUCTURE_HIGHLIGHT
        _clrColorItem_Copper = _clrDEFAULT_COLOR_COPPER
        _clrColorItem_CopperGround1 = _clrDEFAULT_COLOR_COPPER_GROUND1
        _clrColorItem_CopperGround2 = _clrDEFAULT_COLOR_COPPER_GROUND2
        _clrColorItem_CopperGround3 = _clrDEFAULT_COLOR_COPPER_GROUND3
        _clrColorItem_CopperThieving = _clrDEFAULT_COLOR_COPPER_THIEVING
        _clrColorItem_Ident = _clrDEFAULT_COLOR_IDENT
        _clrColorItem_Hole = _clrDEFAULT_COLOR_HOLE
        _clrColorItem_AntiPad = _clrDEFAULT_COLOR_ANTIPAD
        _clrColorItem_CouponOutline = _clrDEFAULT_COLOR_COUPON_OUTLINE
        ' If Hole is selected, the index moves from 6 to 0 and the swatch shows the default copper
        ' colour. If Copper is already selected, no event fires, so the swatch keeps the old
        ' copper colour while the field holds the default.
        ListBox_Color_Items.SelectedIndex = 0
    End Sub

    Private Sub TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity.ValueChanged
        ' Same percent-label pattern: the default value of 20 shows as 20%.
        lblCopper_Thieving_Exclusion_Overlay_Opacity_Value.Text = CStr(TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity.Value) & "%"
    End Sub

    ''' <summary>
    ''' No body. The check box state is read only when Apply_All_Settings saves it.
    ''' </summary>
    Private Sub chk_CopperThieving_Display_Exclusion_Overlay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chk_CopperThieving_Display_Exclusion_Overlay.CheckedChanged

    End Sub

    ''' <summary>
    ''' No body. The ValueChanged handler keeps the percentage label up to date instead.
    ''' </summary>
    Private Sub TrackBar_DataBoxOpacity_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar_DataBoxOpacity.Scroll

    End Sub

    ''' <summary>
    ''' No body. As with the data box track bar, the label follows ValueChanged.
    ''' </summary>
    Private Sub TrackBar_RulerToolOpacity_Scroll(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrackBar_RulerToolOpacity.Scroll

    End Sub
End Class
