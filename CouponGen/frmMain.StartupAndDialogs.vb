Imports System.Globalization
Imports System.Reflection
Imports System.Resources
Imports System.Threading
Imports ApplicationSettings
Imports ControlledImpedanceStructures
Imports CouponEngine
Imports CouponEngine.MConstants_MISC
Imports StackLayerData

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Start-up"

    ''' <summary>
    ''' Creates what the form's fields name, each after what it reads: the per-user data folder
    ''' before the engine and the structures read their default files (defaultconfig.ccg,
    ''' structures.svf) from it, the engine before the stack and structures it is handed, the saved
    ''' settings before the grids that show them. The licence is claimed last, once the menu items it
    ''' enables exist.
    ''' </summary>
    Public Sub New()

        'Copies the installed default files to the per-user data folder on the first start
        _UserDataMigration = New CUserDataMigration()

        'The engine reads defaultconfig.ccg, which also holds the language chosen last time
        _CEngineRef = New CCouponEngine()
        ApplyLanguageSetting()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' The right tool strip panel holds only ToolStrip_CouponViewControls, which has no items.
        ' Mono lays an empty tool strip out in a vertical panel without end (stack overflow), so
        ' the panel is hidden; it shows nothing either way.
        ToolStripContainerMain.RightToolStripPanelVisible = False

        _myResources = Assembly.Load("LocalizationResource")
        _locStringResource = New ResourceManager("LocalizationResource.MainFormStrings", _myResources)
        _locStringResource_Import = New ResourceManager("LocalizationResource.ImportMessageStrings", _myResources)

        _regApplicationSettings = New CApplicationSettings()

        _stackUpData = New CStackup()
        'The structure catalogue reads structures.svf in the units the config file left the engine in
        _impedanceStructures = New CStructuresMain(_CEngineRef.Units)
        _CEngineRef.SetStackupObjRef(_stackUpData)
        _CEngineRef.SetStructuresObjRef(_impedanceStructures)
        _graphicsSurface.SetCouponEngineReference(_CEngineRef)

        _CITS_DefaultGlobalSettings = New CCITS_GlobalSettings()
        CPSec = New CPSecSecurity()
        _materialBitmaps = New CMaterialBitmaps()
        'LoadApplicationSetting_General sets the saved number of entries
        _regMRU_List = New CReg_MRUList(_strCOMPANY_NAME, _strAPP_NAME, MenuItem_File_RecentFiles, 15)
        _strCurrentOpenedFileName = ""

        ' Shown and flashed below the structures grid while the last validation found a structure
        ' in error; a click opens the validation report.
        _flashingStructuresLabel = New Label With {.Dock = DockStyle.Bottom, .Height = 20, .ForeColor = Color.Red,
                                                   .TextAlign = ContentAlignment.MiddleLeft, .Cursor = Cursors.Hand, .Visible = False,
                                                   .Text = _locStringResource.GetString("STR_VALIDATION_ALL_STRUCTURES_NOT_OK")}
        gboxStructures.Controls.Add(_flashingStructuresLabel)

        ' The grid column settings come first: the grids and the units change below read them.
        LoadApplicationSetting_StructureGridColumns()
        LoadApplicationSetting_General()
        LoadApplicationSetting_Colors()
        LoadApplicationSetting_LossCoupon_Licencing()
        LoadApplicationSetting_IngunCoupon_Licencing()
        LoadApplicationSetting_AlwaysResetPropertiesForNewProjectsFlag()
        CheckLanguageMenuSelection()

        Initialise_StackDataGrid()
        ' dgvStack_MouseDown enables this menu's items for the layer right-clicked
        dgvStack.ContextMenuStrip = ContextMenuStrip_Stack
        Initialise_StructuresDataGrid()
        InitialiseUnitsComboBox()

        AddHandler Me.Load, AddressOf frmMain_Load
        AddHandler Me.FormClosing, AddressOf frmMain_FormClosing
        ' The split container fills the window: it resizes with the window and with the tool strips
        AddHandler SplitContainerMain.Resize, AddressOf frmMain_SizeChanged

        Licence_Model_Startup()

    End Sub

    ''' <summary>
    ''' Makes the language saved in the config file the UI culture, so the string managers and form
    ''' resources created after this look up that language first.
    ''' </summary>
    Private Sub ApplyLanguageSetting()
        Dim strCulture As String
        Select Case _CEngineRef.Language
            Case eLANGUAGE.GERMAN : strCulture = "de"
            Case eLANGUAGE.JAPANESE : strCulture = "ja-JP"
            Case eLANGUAGE.KOREAN : strCulture = "ko"
            Case eLANGUAGE.CHINESE_SIMPLIFIED : strCulture = "zh-SG"
            Case eLANGUAGE.CHINESE_TRADITIONAL : strCulture = "zh-TW"
            Case Else : strCulture = "en"
        End Select
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(strCulture)
    End Sub

    ''' <summary>
    ''' Ticks the menu item of the language ApplyLanguageSetting applied; needs the menu, so it runs
    ''' after InitializeComponent.
    ''' </summary>
    Private Sub CheckLanguageMenuSelection()
        Select Case _CEngineRef.Language
            Case eLANGUAGE.GERMAN : CheckGermanLanguageMenuSelection()
            Case eLANGUAGE.JAPANESE : CheckJapaneseLanguageMenuSelection()
            Case eLANGUAGE.KOREAN : CheckKoreanLanguageMenuSelection()
            Case eLANGUAGE.CHINESE_SIMPLIFIED : CheckChineseSimplifiedLanguageMenuSelection()
            Case eLANGUAGE.CHINESE_TRADITIONAL : CheckChineseTraditionalLanguageMenuSelection()
            Case Else : CheckEnglishLanguageMenuSelection()
        End Select
    End Sub

    ''' <summary>
    ''' The items stand in the order CUnits.GetUnitEnum reads the index: mil, mm, um, inch.
    ''' </summary>
    Private Sub InitialiseUnitsComboBox()
        ToolStripComboBox_Units.Items.AddRange(New Object() {"mil", "mm", "µm", "inch"})
        _intThouComboBoxIndex = 0
        _intMillimeterComboBoxIndex = 1
        _intMicronComboBoxIndex = 2
        _intInchComboBoxIndex = 3
        SelectUnitsComboBoxIndex(_CEngineRef.Units)
    End Sub

    ''' <summary>
    ''' Shows the given units in the units combo box. The previous index is set to the same item
    ''' first, so the change handler converts nothing: the values are already in these units.
    ''' </summary>
    Private Sub SelectUnitsComboBoxIndex(ByVal a_eUnits As Metrics.CUnits.eUNITS)
        Dim intIndex As Integer = 0
        For i As Integer = 0 To ToolStripComboBox_Units.Items.Count - 1
            If Metrics.CUnits.GetUnitEnum(i) = a_eUnits Then intIndex = i
        Next
        _intPREVIOUSSelectedUnitIndex = intIndex
        ToolStripComboBox_Units.SelectedIndex = intIndex
    End Sub

#End Region

#Region "Properties"

    Public Property CurrentOpenedFile() As String
        Get
            Return _strCurrentOpenedFileName
        End Get
        Set(ByVal Value As String)
            _strCurrentOpenedFileName = Value
        End Set
    End Property

    Public ReadOnly Property RegApplicationSettings() As ApplicationSettings.CApplicationSettings
        Get
            Return _regApplicationSettings
        End Get
    End Property

    Public Property Always_Restore_Properties_ForNewProjects_Flag() As Boolean
        Get
            Return _blnAlways_Restore_Properties_ForNewProjects
        End Get
        Set(ByVal Value As Boolean)
            _blnAlways_Restore_Properties_ForNewProjects = Value
        End Set
    End Property

    Public Property CGEN_SI_LossCoupons_LicenceClaimAttempt_Enabled() As Boolean
        Get
            Return _blnCGEN_SI_LossCoupons_LicenceClaimAttempt_Enabled
        End Get
        Set(ByVal Value As Boolean)
            _blnCGEN_SI_LossCoupons_LicenceClaimAttempt_Enabled = Value
        End Set
    End Property

    Public Property CGEN_ITF_IngunCoupons_LicenceClaimAttempt_Enabled() As Boolean
        Get
            Return _blnCGEN_ITF_LossCoupons_LicenceClaimAttempt_Enabled
        End Get
        Set(ByVal Value As Boolean)
            _blnCGEN_ITF_LossCoupons_LicenceClaimAttempt_Enabled = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by frmStructureNameBrowser_InStack to the structure the user picked for an InStack name
    ''' that matched none.
    ''' </summary>
    Public Property InStack_CorrectedStructureName() As String
        Get
            Return _strInStackCorrectedStructureName
        End Get
        Set(ByVal Value As String)
            _strInStackCorrectedStructureName = Value
        End Set
    End Property

    Public ReadOnly Property UnitsComboBox_Index_Thou() As Integer
        Get
            Return _intThouComboBoxIndex
        End Get
    End Property

    Public ReadOnly Property UnitsComboBox_Index_Micron() As Integer
        Get
            Return _intMicronComboBoxIndex
        End Get
    End Property

    Public ReadOnly Property UnitsComboBox_Index_Millimeter() As Integer
        Get
            Return _intMillimeterComboBoxIndex
        End Get
    End Property

    Public ReadOnly Property UnitsComboBox_Index_Inch() As Integer
        Get
            Return _intInchComboBoxIndex
        End Get
    End Property

#End Region

#Region "Dialogs"

    ''' <summary>
    ''' Opened modeless, so the coupon view follows the changes made in it; a second request brings
    ''' the open one to the front.
    ''' </summary>
    Private Sub Display_CouponPropertiesForm()
        If _frmprops Is Nothing OrElse _frmprops.IsOpen = False Then
            _frmprops = New frmCouponProperties(Me, _graphicsSurface, _CEngineRef, _impedanceStructures)
            _frmprops.Show(Me)
        Else
            _frmprops.Activate()
        End If
    End Sub

    ''' <summary>
    ''' The probes chosen in the dialog (taken on OK) shape the launch footprints, so the coupon is
    ''' rebuilt with them.
    ''' </summary>
    Private Sub Display_DefineProbesForm()
        _frmprobes = New frmProbes(_CEngineRef)
        _frmprobes.StartPosition = FormStartPosition.CenterParent
        If _frmprobes.ShowDialog() = DialogResult.OK Then
            ReGenerate()
        End If
    End Sub

    ''' <summary>
    ''' Adds structures to the selected stack layer; the grid and the coupon follow the structures added.
    ''' With a_blnFromSiClipboard the dialog opens with the structure the field solver copied to the
    ''' clipboard already selected and filled in.
    ''' </summary>
    Private Sub Display_Impedance_Structures_Selection_Form(Optional ByVal a_blnFromSiClipboard As Boolean = False)
        Dim intStructuresCount As Integer = _impedanceStructures.StructuresUsedList.Count
        Dim frmStructures As New frmImpedanceProperties(_CEngineRef, _impedanceStructures, _CITS_DefaultGlobalSettings, _intCurrentSelectedStackLayer)
        frmStructures.StartPosition = FormStartPosition.CenterParent
        If a_blnFromSiClipboard Then
            ' Once shown: the grid's first selection on showing would reload the fields.
            AddHandler frmStructures.Shown, Sub(s, ev) frmStructures.Import_Structure_From_Si_Clipboard()
        End If
        frmStructures.ShowDialog()
        If _impedanceStructures.StructuresUsedList.Count <> intStructuresCount Then
            StructuresGrid_ApplyUpdateChanges(0)
        End If
    End Sub

    ''' <summary>
    ''' The check runs in the dialog's background worker; an open dialog is brought to the front rather
    ''' than started a second time.
    ''' </summary>
    Private Sub Display_CheckForUpdateDialog()
        If _frmUpdate Is Nothing OrElse _frmUpdate.IsOpen = False Then
            _frmUpdate = New frmCheckUpdate()
            _frmUpdate.StartPosition = FormStartPosition.CenterParent
            _frmUpdate.Show()
            _frmUpdate.CheckUpdate_Start()
        Else
            _frmUpdate.Activate()
        End If
    End Sub

    ''' <summary>
    ''' Shows a message that fades away by itself. With a_blnAtPosition it opens at (a_intX, a_intY),
    ''' e.g. the cursor; otherwise it is centred on this form and the position is ignored (callers
    ''' pass -1, -1).
    ''' </summary>
    Friend Sub Display_FadeMessageBox(ByVal a_strMessage As String, ByVal a_intX As Integer, ByVal a_intY As Integer, ByVal a_blnAtPosition As Boolean)
        Dim frmFade As New frmFadeMsgBox(a_strMessage)
        frmFade.ShowInTaskbar = False
        frmFade.StartPosition = FormStartPosition.Manual
        If a_blnAtPosition Then
            frmFade.Location = New Point(a_intX, a_intY)
        Else
            frmFade.Location = New Point(Me.Left + (Me.Width - frmFade.Width) \ 2, Me.Top + (Me.Height - frmFade.Height) \ 2)
        End If
        frmFade.Show(Me)
    End Sub

#End Region

#Region "Coupon style"

    ''' <summary>
    ''' Checks the structures against the rules of the style in use (Style 1M and Delta L4 Final
    ''' have their own) and fills the validation report; blnForceOpen also shows it. Returns True
    ''' when every structure to be generated passes.
    ''' </summary>
    Private Function ValidateStructuresAndLayers(ByVal blnForceOpen As Boolean) As Boolean
        Select Case _CEngineRef.Current_Coupon_Style_Used
            Case eCOUPONSTYLE.Style1M
                Return CheckAndReportForValidReferencePlanesForAllStructures_Style_1M(blnForceOpen)
            Case eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL
                Return CheckAndReportForValidReferencePlanesForAllStructures_Style_DeltaL4_Final(blnForceOpen)
            Case Else
                Return CheckAndReportForValidReferencePlanesForAllStructures_All_Other_Styles(blnForceOpen)
        End Select
    End Function

    ''' <summary>
    ''' An open properties form switches to the tab of the style just generated.
    ''' </summary>
    Private Sub UpdatePropertiesFormTab_StyleUsed()
        If _frmprops IsNot Nothing AndAlso _frmprops.IsOpen Then
            _frmprops.UpdateSelectedTabToStyleUsed()
        End If
    End Sub

    ''' <summary>
    ''' True for the styles that need the loss coupon licence (CGEN_SI), the ones ReGenerate builds
    ''' only while LossCouponsEnabled.
    ''' </summary>
    Private Function IsLossCouponStyle() As Boolean
        Select Case _CEngineRef.Current_Coupon_Style_Used
            Case eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL, eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_REV2,
                 eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3, eCOUPONSTYLE.STYLE_ATLAS_SPP, eCOUPONSTYLE.STYLE_ATLAS_DELTA_L3, eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region

#Region "Validation flag"

    ''' <summary>
    ''' Run by the validation while it finds a structure in error: the label below the structures
    ''' grid shows and flashes.
    ''' </summary>
    Private Sub StartFlashTimer()
        _flashingStructuresLabel.Visible = True
        flashTimer.Start()
    End Sub

    Private Sub StopFlashTimer()
        flashTimer.Stop()
        _flashingStructuresLabel.Visible = False
    End Sub

    Private Sub flashTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles flashTimer.Tick
        If _flashingStructuresLabel.ForeColor = Color.Red Then
            _flashingStructuresLabel.ForeColor = SystemColors.ControlText
        Else
            _flashingStructuresLabel.ForeColor = Color.Red
        End If
    End Sub

    Private Sub _flashingStructuresLabel_Click(ByVal sender As Object, ByVal e As EventArgs)
        ValidateStructuresAndLayers(True)
    End Sub

#End Region

#Region "Form"

    ''' <summary>
    ''' Context menus whose items carry no images show no image margin, in the menu and its
    ''' sub-menus.
    ''' </summary>
    Private Sub HideImageMargin(ByVal a_cms As ToolStripDropDownMenu)
        a_cms.ShowImageMargin = False
        For Each item As ToolStripItem In a_cms.Items
            If TypeOf item Is ToolStripMenuItem AndAlso CType(item, ToolStripMenuItem).HasDropDownItems Then
                HideImageMargin(CType(CType(item, ToolStripMenuItem).DropDown, ToolStripDropDownMenu))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Restores the window's last position and size; both values of a pair must be stored, else
    ''' the designer's are kept.
    ''' </summary>
    Private Sub LoadApplicationSetting_Form_Metrics()
        Dim strTop As String = _regApplicationSettings.GetAppSettingValue("Main_Form_Top")
        Dim strLeft As String = _regApplicationSettings.GetAppSettingValue("Main_Form_Left")
        Dim strWidth As String = _regApplicationSettings.GetAppSettingValue("Main_Form_Width")
        Dim strHeight As String = _regApplicationSettings.GetAppSettingValue("Main_Form_Height")

        If IsNumeric(strTop) AndAlso IsNumeric(strLeft) Then
            Me.StartPosition = FormStartPosition.Manual
            Me.Location = New Point(CInt(strLeft), CInt(strTop))
        End If
        If IsNumeric(strWidth) AndAlso IsNumeric(strHeight) Then
            Me.Size = New Size(CInt(strWidth), CInt(strHeight))
        End If
        If _regApplicationSettings.GetAppSettingValue("Main_Form_Maximized") = True.ToString Then
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    ''' <summary>
    ''' A maximized or minimized window does not report its restored bounds, so position and size
    ''' are saved only in the Normal state; the maximized state is saved on its own.
    ''' </summary>
    Private Sub SaveApplicationSetting_Form_Metrics()
        If Me.WindowState = FormWindowState.Normal Then
            _regApplicationSettings.SetAppSettingValue("Main_Form_Top", Me.Top.ToString)
            _regApplicationSettings.SetAppSettingValue("Main_Form_Left", Me.Left.ToString)
            _regApplicationSettings.SetAppSettingValue("Main_Form_Width", Me.Width.ToString)
            _regApplicationSettings.SetAppSettingValue("Main_Form_Height", Me.Height.ToString)
        End If
        _regApplicationSettings.SetAppSettingValue("Main_Form_Maximized", (Me.WindowState = FormWindowState.Maximized).ToString)
    End Sub

#End Region

End Class
