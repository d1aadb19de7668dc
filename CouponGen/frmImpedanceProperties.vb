' Declares the designer-side half of a Windows Forms dialog. Its Dispose override releases the
' designer's component container before handing off to the base Form. It also declares the
' WithEvents controls (reference-plane combo boxes, status strip labels, panels, a group box, two
' buttons) and the private fields the form keeps. Those fields are references to a coupon engine,
' a structure set and global settings, plus the current structure's parameters, loss-launch
' values, layer ranges, highlight and resource state, and parameter field positions.
Imports ControlledImpedanceStructures.MConstants
Imports SI_ImageControl_DLL
Imports StringTools

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmImpedanceProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if releasing the component container throws.
        Try
            ' The container is released only on explicit disposal, when disposing is True. The
            ' null check covers a form whose designer added no components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The same flag is passed on so the Form base releases its handle and child controls
            ' consistently with this call.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses on this form bind to these controls' events.
    ''' </summary>
    Friend WithEvents cbo_RefPlaneLower As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_RefPlaneUpper As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The status labels come in caption and value pairs for structures on the current layer, the
    ''' layer and the units.
    ''' </summary>
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabel_StructsOnCurrentLayer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel_StructsOnCurrentLayerVal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel_Layer As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel_LayerVal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel_Units As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabel_UnitsVal As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Loss_Surface_Launch As System.Windows.Forms.GroupBox
    Friend WithEvents btnDELTALDefaults As System.Windows.Forms.Button
    Friend WithEvents btnSET2DILDefaults As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel

    ''' <summary>
    ''' References to the engine, structure set and global settings objects this form reads from.
    ''' </summary>
    Private _CEngineRef As CouponEngine.CCouponEngine
    Private _structuresRef As ControlledImpedanceStructures.CStructuresMain
    Private _blnDataGridViewInitialising As Boolean
    Private _CITS_DefaultGlobalSettingsRef As ControlledImpedanceStructures.CCITS_GlobalSettings

    ''' <summary>
    ''' The second signal layer field is kept separately for the broadside case alongside the
    ''' primary signal layer.
    ''' </summary>
    Private _intSigLayer As Integer
    Private _intSigLayer2_broadside As Integer

    Private _intStructureNumber As Integer
    Private _strStructureName As String
    Private _strDescription As String
    Private _lngGroup As Integer
    Private _sngTargetImpedance As Single
    Private _sngTargetTolerance As Single
    ''' <summary>
    ''' In a VB multi-variable declaration, the trailing As Single types every name in the list, so
    ''' all eight geometry values are Single.
    ''' </summary>
    Private _sngW1, _sngW2, _sngS1, _sngG1, _sngG2, _sngD1, _sngT1, _sngO1 As Single
    ''' <summary>
    ''' The same rule makes both plane fields Integer.
    ''' </summary>
    Private _intUpperPlane, _intLowerPlane As Integer

    Private _currentSelectedStructure As ControlledImpedanceStructures.CStructure
    Private _eSelectedStructureType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE

    ''' <summary>
    ''' Loss surface-launch values, including via hole start and end layers.
    ''' </summary>
    Private _sngLoss_Tracewidth_ProbeExit As Single
    Private _sngLoss_Tracewidth_LeadIn As Single
    Private _sngLoss_SignalPad_Size As Single
    Private _sngLoss_AntiPad_Additional As Single
    Private _sngLoss_ViaHole_Size As Single
    Private _intLoss_ViaHole_StartLayer As Integer
    Private _intLoss_ViaHole_EndLayer As Integer
    Private _sngLoss_SET2SEIL_TraceSeparation As Single

    ''' <summary>
    ''' Layer range and count for the stack, with the reference planes kept as a list of layer
    ''' integers.
    ''' </summary>
    Private _intTopLayer As Integer
    Private _intBottomLayer As Integer
    Private _intTotalLayers As Integer
    Private _refPlanesList As List(Of Integer)

    Private _clrTextBoxHighlightColor As System.Drawing.Color
    Private _CurrentTextBox_Scrubbed As TextBox
    ''' <summary>
    ''' An assembly handle and a ResourceManager used for localized string lookup.
    ''' </summary>
    Private _myResources As System.Reflection.Assembly
    Private _locStringResource As System.Resources.ResourceManager

    ''' <summary>
    ''' Fourteen parameter field positions follow, then an integer index for the last position used.
    ''' </summary>
    Private _ParameterFieldPosition_1 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_2 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_3 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_4 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_5 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_6 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_7 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_8 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_9 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_10 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_11 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_12 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_13 As structPARAMETER_FIELD_POSITION
    Private _ParameterFieldPosition_14 As structPARAMETER_FIELD_POSITION
    Private _intLastParameterFieldPosition As Integer

End Class
