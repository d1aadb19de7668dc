' Holds the main form's member state: menu, toolbar, context-menu and timer items declared
' WithEvents, plus private fields for the loaded stackup, impedance structures, coupon engine,
' child dialogs, unit-selection indices, resource managers, language-pack statuses and
' structure-grid column flags. Nothing here runs. The fields are shared state that the form's
' methods read and assign.
Imports System.ComponentModel
Imports ControlledImpedanceStructures
Imports Metrics
Imports StackLayerData
Imports StringTools
Imports System.Xml.Serialization
Imports ApplicationSettings
Imports System.Threading
Imports System.Resources
Imports System.Reflection


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Member Data"

    ''' <summary>
    ''' Designer-standard container for components owned by the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer



    ''' <summary>
    ''' Index of the stack layer currently selected. An Integer field starts at 0 until it is
    ''' assigned.
    ''' </summary>
    Private _intCurrentSelectedStackLayer As Integer
    Private _materialBitmaps As CMaterialBitmaps
    Private _UserDataMigration As CUserDataMigration

    ''' <summary>
    ''' Fixed name strings. Being Const, their values are compiled into each place that uses them.
    ''' </summary>
    Private Const _strCOMPANY_NAME As String = "Polar"
    Private Const _strAPP_NAME As String = "CGen"

    Private _impedanceStructures As CStructuresMain

    Private _stackUpData As CStackup


    Private CPSec As CPSecSecurity


    ''' <summary>
    ''' These fields are declared WithEvents so that Handles clauses can bind to their events.
    ''' Assigning a new instance to one of them moves any such handlers from the old object to the
    ''' new one.
    ''' </summary>
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStripButton_Generate_Style_ATLAS_DELTA_L3 As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InvertThisLayersText As ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_StyleDeltaL3 As ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_ChangeCITSTestStructureDescriptioms As ToolStripMenuItem
    Friend WithEvents ValidateStructuresToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripButton_ValidateStructures As ToolStripButton

    ''' <summary>
    ''' A Windows Forms timer raises Tick on the UI thread, so its handler can touch controls
    ''' directly.
    ''' </summary>
    Friend WithEvents flashTimer As System.Windows.Forms.Timer
    Friend WithEvents ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA As ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA As ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_01M As ToolStripMenuItem
    Friend WithEvents OpenMostrecentFileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MenuItem_CouponView_RefreshCurrentStyle As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_Duplicate As ToolStripMenuItem
    Friend WithEvents ToolStripButton_ZoomTo As ToolStripButton
    Friend WithEvents Temp2ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL As ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_StructuresColumns_Header_Only As ContextMenuStrip
    Friend WithEvents ColumnsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_W1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_S1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_TargetImpedance As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator19 As ToolStripSeparator
    Friend WithEvents ToolStripMenuItem_G1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_D1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_O1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_TargetTolerance As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_SignalLayer As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_RefLayer1 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_RefLayer2 As ToolStripMenuItem
    Friend WithEvents Temp3ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_Style1M As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator18 As ToolStripSeparator
    Friend WithEvents ShowUngeneratedStructuresToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ShowCustomMessageBoxToolStripMenuItem As ToolStripMenuItem

    Friend WithEvents MenuItem_DEBUG_OutputCoplanarGroundPads As ToolStripMenuItem

    Friend WithEvents ToolStripStatusLabel1 As ToolStripStatusLabel
#End Region

#Region "Global Member Data"

    ''' <summary>
    ''' Reference to the coupon engine instance used by this form.
    ''' </summary>
    Private _CEngineRef As CouponEngine.CCouponEngine ' CEngineRef

    ''' <summary>
    ''' Default global settings for controlled impedance test structures.
    ''' </summary>
    Private _CITS_DefaultGlobalSettings As ControlledImpedanceStructures.CCITS_GlobalSettings

#End Region

#Region "User-defined Form Members"

    ''' <summary>
    ''' Child dialog forms. Each field stays Nothing until an instance is assigned.
    ''' </summary>
    Private _frmprops As frmCouponProperties

    Private _frmprobes As frmProbes

    Private _frmNewCouponWizard As frmNewCouponProperties

    Private _frmUpdate As frmCheckUpdate

    Private _frmValidateStructuresReportDialog As frmValidateStructuresReport

#End Region

    ''' <summary>
    ''' Holding both the previous and the current unit index lets code compare the selection before
    ''' and after a change.
    ''' </summary>
    Private _intPREVIOUSSelectedUnitIndex As Integer
    Private _intSelectedUnitIndex As Integer

    ''' <summary>
    ''' Combo box positions that correspond to each measurement unit.
    ''' </summary>
    Private _intMicronComboBoxIndex As Integer
    Private _intMillimeterComboBoxIndex As Integer
    Private _intThouComboBoxIndex As Integer
    Private _intInchComboBoxIndex As Integer

    ''' <summary>
    ''' Boolean flag for stack grid initialisation. It is False by default.
    ''' </summary>
    Private _blnStackDataGridInitialising As Boolean

    ''' <summary>
    ''' The MRU list is declared WithEvents, so its events can be handled with Handles clauses on
    ''' this form.
    ''' </summary>
    Friend WithEvents _regMRU_List As CReg_MRUList
    Private _strCurrentOpenedFileName As String

    Private _regApplicationSettings As ApplicationSettings.CApplicationSettings

    Private _blnStackGridCTRLIsDown As Boolean

    Private _blnOldMixedLayerDataInFile As Boolean

    Private _clrTextBoxHighlightColor As Color

    Private _strInStackCorrectedStructureName As String

    ''' <summary>
    ''' Declared without bounds, this array is Nothing until it is allocated or assigned. Code must
    ''' check for that before reading its Length.
    ''' </summary>
    Private _InStack_Layers_Lookup() As MConstants.struct_InStack_LayerName

#Region "Multi-Lingual Support"

    ''' <summary>
    ''' The assembly and resource managers used to look up localized strings.
    ''' </summary>
    Private _myResources As System.Reflection.Assembly
    Private _locStringResource As System.Resources.ResourceManager
    Private _locStringResource_Import As System.Resources.ResourceManager

    ''' <summary>
    ''' These folder paths are fields rather than constants. Each is Nothing until code assigns it
    ''' at runtime.
    ''' </summary>
    Private ENGLISH_FOLDERPATH As String
    Private GERMAN_FOLDERPATH As String
    Private JAPANESE_FOLDERPATH As String
    Private KOREAN_FOLDERPATH As String
    Private CHINESE_SIMPLIFIED_FOLDERPATH As String
    Private CHINESE_TRADITIONAL_FOLDERPATH As String

    Private COUPONGEN_RESOURCE_FILENAME As String
    Private LOCALIZATION_RESOURCE_FILENAME As String

#End Region

    ''' <summary>
    ''' Licence-claim-attempt and restore-properties options. Each is False until set.
    ''' </summary>
    Private _blnCGEN_SI_LossCoupons_LicenceClaimAttempt_Enabled As Boolean
    Private _blnCGEN_ITF_LossCoupons_LicenceClaimAttempt_Enabled As Boolean
    Private _blnAlways_Restore_Properties_ForNewProjects As Boolean
    ''' <summary>
    ''' One language-pack status per supported language.
    ''' </summary>
    Private _eEnglish_LanguagePackStatus As MConstants.eLANGUAGE_PACK_STATUS
    Private _eGerman_LanguagePackStatus As MConstants.eLANGUAGE_PACK_STATUS
    Private _eJapanese_LanguagePackStatus As MConstants.eLANGUAGE_PACK_STATUS
    Private _eKorean_LanguagePackStatus As MConstants.eLANGUAGE_PACK_STATUS
    Private _eChineseSimp_LanguagePackStatus As MConstants.eLANGUAGE_PACK_STATUS
    Private _eChineseTrad_LanguagePackStatus As MConstants.eLANGUAGE_PACK_STATUS

    ''' <summary>
    ''' At class level, Dim declares a Private field. These per-column flags for the structures grid
    ''' are all False until assigned.
    ''' </summary>
    Dim bln_dvgStruct_ColEnabled_TargetImp As Boolean
    Dim bln_dvgStruct_ColEnabled_TargetTol As Boolean
    Dim bln_dvgStruct_ColEnabled_W1 As Boolean
    Dim bln_dvgStruct_ColEnabled_S1 As Boolean
    Dim bln_dvgStruct_ColEnabled_G1 As Boolean
    Dim bln_dvgStruct_ColEnabled_D1 As Boolean
    Dim bln_dvgStruct_ColEnabled_O1 As Boolean
    Dim bln_dvgStruct_ColEnabled_SignalL As Boolean
    Dim bln_dvgStruct_ColEnabled_RefLayer1 As Boolean
    Dim bln_dvgStruct_ColEnabled_RefLayer2 As Boolean

    ''' <summary>
    ''' Bitmaps for the normal and transparent draw modes.
    ''' </summary>
    Private _bmpDrawModeNormal As Bitmap
    Private _bmpDrawModeTransparent As Bitmap

    ''' <summary>
    ''' A Dim field, so it is Private. It is not WithEvents, so Handles clauses cannot bind to this
    ''' label's events.
    ''' </summary>
    Dim _flashingStructuresLabel As Label

End Class
