' Holds one test structure's definition: geometry values, signal and reference layer numbers,
' target impedance and tolerance, and loss-structure via and trace sizes. It also holds a separate
' set of CITS test settings. Assign_CITs_Test_Settings_From_Global_Defaults fills those settings,
' copying the name, impedance, first signal layer and tolerance from this object and the rest from
' a CCITS_GlobalSettings instance. IsDifferentTo compares the structure-definition fields against
' another instance to detect a change, and ToString writes most of those same fields as a text
' summary. The two Get_*_LossParam_Defaults functions scale stored default loss sizes by a units
' factor the caller passes in.
Option Explicit On
Option Infer On
Imports System.Drawing
Imports System.Text

''' <summary>
''' Mutable data holder whose properties are plain get/set pairs over backing fields with no
''' validation, so negative sizes or unexpected layer numbers are stored exactly as given and any
''' checking must happen in the caller.
''' </summary>
Public Class CStructure


#Region "Enumerations"

#End Region

#Region "Private Member Variables"
   ''' <summary>
   ''' Zero until assigned; IsDifferentTo and ToString both read this field directly rather than
   ''' going through Structure_ID.
   ''' </summary>
   Private _StructureID As Integer = 0
   ''' <summary>
   ''' The image is neither compared by IsDifferentTo nor printed by ToString, so replacing it alone
   ''' never registers as a change.
   ''' </summary>
   Private _StructureImage As Bitmap
   Private _StructureName As String
   Private _StructureNumber As Integer
   ''' <summary>
   ''' Main, display and sort types are all left out of IsDifferentTo, so changing only a type does
   ''' not count as a difference; ToString prints only the main type.
   ''' </summary>
   Private _StructureMainType As MConstants.eSTRUCTURE_MAINTYPE
   Private _StructureDisplayType As MConstants.eSTRUCTURE_DISPLAY_TYPE
   Private _StructureSortType As MConstants.eSTRUCTURE_SORT_TYPE

   ''' <summary>
   ''' Geometry values W1 through T1 start at zero and are compared with exact Single equality, so
   ''' even a rounding-level difference such as 0.1 versus 0.1000001 counts as a change.
   ''' </summary>
   Private _Structure_W1_Value As Single = 0.0F
   Private _Structure_W2_Value As Single = 0.0F
   Private _Structure_S1_Value As Single = 0.0F
   Private _Structure_G1_Value As Single = 0.0F
   Private _Structure_G2_Value As Single = 0.0F
   Private _Structure_O1_Value As Single = 0.0F
   Private _Structure_D1_Value As Single = 0.0F
   Private _Structure_T1_Value As Single = 0.0F

   ''' <summary>
   ''' Layer numbers default to 0; SignalLayer1 is the one copied into CITSTEST_SignalLayer, while
   ''' SignalLayer2 only takes part in comparison and printing.
   ''' </summary>
   Private _signalLayer1 As Integer = 0
   Private _signalLayer2 As Integer = 0

   Private _ref_plane_layer_upper As Integer = 0
   Private _ref_plane_layer_lower As Integer = 0

   ''' <summary>
   ''' One symmetric tolerance value; the CITS assignment copies it into both the plus and the minus
   ''' CITS tolerance.
   ''' </summary>
   Private _targetTolerance As Single = 0.0
   Private _targetImpedance As Single = 0.0

   ''' <summary>
   ''' Loss-structure sizes and via layer span, all zero by default; every one of them is compared
   ''' by IsDifferentTo, while ToString prints all but the SET2SEIL trace separation.
   ''' </summary>
   Private _Loss_Structure_Trace_Width_Probe_Exit As Single = 0.0
   Private _Loss_Structure_Trace_Width_Lead_In As Single = 0.0
   Private _Loss_Structure_Signal_Pad_Size As Single = 0.0
   Private _Loss_Structure_AntiPad_Additional_Size As Single = 0.0
   Private _Loss_Structure_Via_Hole_Size As Single = 0.0
   Private _Loss_Structure_Via_Hole_Layer_Start As Integer = 0
   Private _Loss_Structure_Via_Hole_Layer_End As Integer = 0
   Private _Loss_Structure_SET2SEIL_Trace_Separation As Single = 0.0

#End Region

#Region "CITS Test Properties"
   ''' <summary>
   ''' The CITS test fields have no initializers, so until the CITS assignment runs the string is
   ''' Nothing, the numbers are zero, the Boolean is False and each enum holds its zero value. None
   ''' of these fields is compared by IsDifferentTo or printed by ToString.
   ''' </summary>
   Private _strCITSTEST_StructureDescription As String
   Private _sngCITSTEST_Impedance As Single ' Target impedance from layout
   Private _intCITSTEST_SignalLayer As Integer

   Private _eCITSTEST_Horizontal_Units As MConstants.eCITS_HORIZONTAL_UNITS
   Private _sngCITSTEST_Horizontal_TestFrom As Single
   Private _sngCITSTEST_Horizontal_TestTo As Single
   Private _eCITSTEST_Horizontal_TestMethod As MConstants.eCITS_HORIZONTAL_TEST_METHOD
   Private _intCITSTEST_Vertical_OhmsPerDivision As Integer

   Private _blnCITSTEST_ToleranceLocked As Boolean
   Private _eCITSTEST_ToleranceMode As MConstants.eCITS_TOLERANCE_MODE
   Private _sngCITSTEST_Tolerance_Plus As Single ' Target Tolerance from layout
   Private _sngCITSTEST_Tolerance_Minus As Single ' Target Tolerance from layout
   Private _sngCITSTEST_UnbalancedWarningLimit As Single

   ''' <summary>
   ''' Probe type and channel are set only when the assignment method receives a recognised channel
   ''' type; otherwise they keep whatever value they held before.
   ''' </summary>
   Private _eCITSTEST_ProbeTestType As MConstants.eCITS_PROBE_TEST_TYPE
   Private _eCITSTEST_ProbeChannelSelection As MConstants.eCITS_PROBE_CHANNEL_SELECTION


#End Region

#Region "Public Shared Member Variables"
   ''' <summary>
   ''' Per-instance flag that starts True; IsDifferentTo reads it straight from the other object's
   ''' private field, which Visual Basic allows between instances of the same class.
   ''' </summary>
   Private _blnToBeGenerated As Boolean = True
#End Region

#Region "Public Property Accessors"


#Region "Common Properties"

   Public Property ToBeGenerated() As Boolean
       Get
           Return _blnToBeGenerated
       End Get
       Set(ByVal Value As Boolean)
           _blnToBeGenerated = Value
       End Set
   End Property
''' <summary>
''' The setter stores the caller's Bitmap reference itself rather than a copy, so later drawing on
''' that bitmap shows through this property.
''' </summary>
Public Property Structure_Image() As Bitmap
	Get
		Return _StructureImage
	End Get
	Set (ByVal Value As Bitmap)
		_StructureImage = Value
	End Set
End Property

Public Property Structure_Name() As String
	Get
		Return _StructureName
	End Get
	Set (ByVal Value As String)
		_StructureName = Value
	End Set
End Property

Public Property Structure_Number() As Integer
	Get
		Return _StructureNumber
	End Get
	Set (ByVal Value As Integer)
		_StructureNumber = Value
	End Set
End Property

Public Property Structure_MainType() As MConstants.eSTRUCTURE_MAINTYPE
	Get
		Return _StructureMainType
	End Get
	Set(ByVal Value As MConstants.eSTRUCTURE_MAINTYPE)
		_StructureMainType = Value
	End Set
End Property

Public Property Structure_SortType() As MConstants.eSTRUCTURE_SORT_TYPE
	Get
		Return _StructureSortType
	End Get
	Set(ByVal Value As MConstants.eSTRUCTURE_SORT_TYPE)
		_StructureSortType = Value
	End Set
End Property

   Public Property Structure_DisplayType() As MConstants.eSTRUCTURE_DISPLAY_TYPE
       Get
           Return _StructureDisplayType
       End Get
       Set(ByVal Value As MConstants.eSTRUCTURE_DISPLAY_TYPE)
           _StructureDisplayType = Value
       End Set
   End Property

   ''' <summary>
   ''' SignalLayer1 is the only signal layer carried into the CITS test settings.
   ''' </summary>
   Public Property SignalLayer1() As Integer
       Get
           Return _signalLayer1
       End Get
       Set(ByVal Value As Integer)
           _signalLayer1 = Value
       End Set
   End Property
   Public Property SignalLayer2() As Integer
       Get
           Return _signalLayer2
       End Get
       Set(ByVal Value As Integer)
           _signalLayer2 = Value
       End Set
   End Property


   Public Property Structure_S1() As Single
       Get
           Return _Structure_S1_Value
       End Get
       Set(ByVal Value As Single)
           _Structure_S1_Value = Value
       End Set
   End Property

#End Region

#Region "TargetImpedance / Tolerance"

   ''' <summary>
   ''' Source for CITSTEST_Impedance when test settings are assigned; changing it afterwards leaves
   ''' the CITS copy at the old value until the assignment runs again.
   ''' </summary>
   Public Property TargetImpedance() As Single
       Get
           Return _targetImpedance
       End Get
       Set(ByVal Value As Single)
           _targetImpedance = Value
       End Set
   End Property
#End Region

#Region "Miscellaneous Properties"


Public Property Structure_W1() As Single
	Get
		Return _Structure_W1_Value
	End Get
	Set(ByVal Value As Single)
		_Structure_W1_Value = Value
	End Set
End Property

   Public Property Structure_G1() As Single
       Get
           Return _Structure_G1_Value
       End Get
       Set(ByVal Value As Single)
           _Structure_G1_Value = Value
       End Set
   End Property
   Public Property Structure_T1() As Single
       Get
           Return _Structure_T1_Value
       End Get
       Set(ByVal Value As Single)
           _Structure_T1_Value = Value
       End Set
   End Property

   Public Property Structure_G2() As Single
       Get
           Return _Structure_G2_Value
       End Get
       Set(ByVal Value As Single)
           _Structure_G2_Value = Value
       End Set
   End Property


   Public Property Structure_O1() As Single
       Get
           Return _Structure_O1_Value
       End Get
       Set(ByVal Value As Single)
           _Structure_O1_Value = Value
       End Set
   End Property


   Public Property Structure_D1() As Single
       Get
           Return _Structure_D1_Value
       End Get
       Set(ByVal Value As Single)
           _Structure_D1_Value = Value
       End Set
   End Property

#End Region


#Region "Trace Properties"


   Public Property Structure_ID() As Integer
       Get
           Return _StructureID
       End Get
       Set(ByVal Value As Integer)
           _StructureID = Value
       End Set
   End Property

Public Property Structure_W2() As Single
	Get
		Return _Structure_W2_Value
	End Get
	Set(ByVal Value As Single)
		_Structure_W2_Value = Value
	End Set
End Property
#End Region

#Region "G Properties"

   ''' <summary>
   ''' Source for both CITS plus and minus tolerances at assignment time; later changes are not
   ''' carried over automatically.
   ''' </summary>
   Public Property TargetTolerance() As Single
       Get
           Return _targetTolerance
       End Get
       Set(ByVal Value As Single)
           _targetTolerance = Value
       End Set
   End Property
#End Region

#Region "D Properties"


   Public Property RefPlaneLayerUpper() As Integer
       Get
           Return _ref_plane_layer_upper
       End Get
       Set(ByVal Value As Integer)
           _ref_plane_layer_upper = Value
       End Set
   End Property

   Public Property RefPlaneLayerLower() As Integer
       Get
           Return _ref_plane_layer_lower
       End Get
       Set(ByVal Value As Integer)
           _ref_plane_layer_lower = Value
       End Set
   End Property

#End Region


   Public Property Loss_Structure_Trace_Width_Probe_Exit() As Single
       Get
           Return _Loss_Structure_Trace_Width_Probe_Exit
       End Get
       Set(ByVal Value As Single)
           _Loss_Structure_Trace_Width_Probe_Exit = Value
       End Set
   End Property
   Public Property Loss_Structure_Trace_Width_Lead_In() As Single
       Get
           Return _Loss_Structure_Trace_Width_Lead_In
       End Get
       Set(ByVal Value As Single)
           _Loss_Structure_Trace_Width_Lead_In = Value
       End Set
   End Property
   Public Property Loss_Structure_Signal_Pad_Size() As Single
       Get
           Return _Loss_Structure_Signal_Pad_Size
       End Get
       Set(ByVal Value As Single)
           _Loss_Structure_Signal_Pad_Size = Value
       End Set
   End Property
   Public Property Loss_Structure_AntiPad_Additional_Size() As Single
       Get
           Return _Loss_Structure_AntiPad_Additional_Size
       End Get
       Set(ByVal Value As Single)
           _Loss_Structure_AntiPad_Additional_Size = Value
       End Set
   End Property
   Public Property Loss_Structure_Via_Hole_Size() As Single
       Get
           Return _Loss_Structure_Via_Hole_Size
       End Get
       Set(ByVal Value As Single)
           _Loss_Structure_Via_Hole_Size = Value
       End Set
   End Property
   ''' <summary>
   ''' Start and end layers are independent values; nothing here requires the start to be at or
   ''' below the end.
   ''' </summary>
   Public Property Loss_Structure_Via_Hole_Layer_Start() As Integer
       Get
           Return _Loss_Structure_Via_Hole_Layer_Start
       End Get
       Set(ByVal Value As Integer)
           _Loss_Structure_Via_Hole_Layer_Start = Value
       End Set
   End Property
   Public Property Loss_Structure_Via_Hole_Layer_End() As Integer
       Get
           Return _Loss_Structure_Via_Hole_Layer_End
       End Get
       Set(ByVal Value As Integer)
           _Loss_Structure_Via_Hole_Layer_End = Value
       End Set
   End Property
   ''' <summary>
   ''' The only loss value left out of ToString, though IsDifferentTo still compares it.
   ''' </summary>
   Public Property Loss_Structure_SET2SEIL_Trace_Separation() As Single
       Get
           Return _Loss_Structure_SET2SEIL_Trace_Separation
       End Get
       Set(ByVal Value As Single)
           _Loss_Structure_SET2SEIL_Trace_Separation = Value
       End Set
   End Property

#End Region

#Region "Public Properties."


   Public Property CITSTEST_StructureDescription() As String
       Get
           Return _strCITSTEST_StructureDescription
       End Get
       Set(ByVal Value As String)
           _strCITSTEST_StructureDescription = Value
       End Set
   End Property

   ''' <summary>
   ''' Filled from TargetImpedance by the assignment method; setting it directly afterwards does not
   ''' touch TargetImpedance.
   ''' </summary>
   Public Property CITSTEST_Impedance() As Single
       Get
           Return _sngCITSTEST_Impedance
       End Get
       Set(ByVal Value As Single)
           _sngCITSTEST_Impedance = Value
       End Set
   End Property

   ''' <summary>
   ''' Copied from SignalLayer1 at assignment time and independent of it afterwards.
   ''' </summary>
   Public Property CITSTEST_SignalLayer() As Integer
       Get
           Return _intCITSTEST_SignalLayer
       End Get
       Set(ByVal Value As Integer)
           _intCITSTEST_SignalLayer = Value
       End Set
   End Property

   Public Property CITSTEST_Horizontal_Units() As MConstants.eCITS_HORIZONTAL_UNITS
       Get
           Return _eCITSTEST_Horizontal_Units
       End Get
       Set(ByVal propValue As MConstants.eCITS_HORIZONTAL_UNITS)
           _eCITSTEST_Horizontal_Units = propValue
       End Set
   End Property

   Public Property CITSTEST_Horizontal_TestFrom() As Single
       Get
           Return _sngCITSTEST_Horizontal_TestFrom
       End Get
       Set(ByVal Value As Single)
           _sngCITSTEST_Horizontal_TestFrom = Value
       End Set
   End Property

   Public Property CITSTEST_Horizontal_TestTo() As Single
       Get
           Return _sngCITSTEST_Horizontal_TestTo
       End Get
       Set(ByVal Value As Single)
           _sngCITSTEST_Horizontal_TestTo = Value
       End Set
   End Property

   Public Property CITSTEST_Horizontal_TestMethod() As MConstants.eCITS_HORIZONTAL_TEST_METHOD
       Get
           Return _eCITSTEST_Horizontal_TestMethod
       End Get
       Set(ByVal Value As MConstants.eCITS_HORIZONTAL_TEST_METHOD)
           _eCITSTEST_Horizontal_TestMethod = Value
       End Set
   End Property

   Public Property CITSTEST_Vertical_OhmsPerDivision() As Integer
       Get
           Return _intCITSTEST_Vertical_OhmsPerDivision
       End Get
       Set(ByVal Value As Integer)
           _intCITSTEST_Vertical_OhmsPerDivision = Value
       End Set
   End Property

   Public Property CITSTEST_ToleranceLocked() As Boolean
       Get
           Return _blnCITSTEST_ToleranceLocked
       End Get
       Set(ByVal Value As Boolean)
           _blnCITSTEST_ToleranceLocked = Value
       End Set
   End Property

   Public Property CITSTEST_ToleranceMode() As MConstants.eCITS_TOLERANCE_MODE
       Get
           Return _eCITSTEST_ToleranceMode
       End Get
       Set(ByVal Value As MConstants.eCITS_TOLERANCE_MODE)
           _eCITSTEST_ToleranceMode = Value
       End Set
   End Property

   ''' <summary>
   ''' Equal to the minus tolerance right after assignment, but each side can then be set separately
   ''' to make an asymmetric band.
   ''' </summary>
   Public Property CITSTEST_Tolerance_Plus() As Single
       Get
           Return _sngCITSTEST_Tolerance_Plus
       End Get
       Set(ByVal Value As Single)
           _sngCITSTEST_Tolerance_Plus = Value
       End Set
   End Property

   Public Property CITSTEST_Tolerance_Minus() As Single
       Get
           Return _sngCITSTEST_Tolerance_Minus
       End Get
       Set(ByVal Value As Single)
           _sngCITSTEST_Tolerance_Minus = Value
       End Set
   End Property

   Public Property CITSTEST_UnbalancedWarningLimit() As Single
       Get
           Return _sngCITSTEST_UnbalancedWarningLimit
       End Get
       Set(ByVal Value As Single)
           _sngCITSTEST_UnbalancedWarningLimit = Value
       End Set
   End Property

   Public Property CITSTEST_ProbeTestType() As MConstants.eCITS_PROBE_TEST_TYPE
       Get
           Return _eCITSTEST_ProbeTestType
       End Get
       Set(ByVal Value As MConstants.eCITS_PROBE_TEST_TYPE)
           _eCITSTEST_ProbeTestType = Value
       End Set
   End Property

   Public Property CITSTEST_ProbeChannelSelection() As MConstants.eCITS_PROBE_CHANNEL_SELECTION
       Get
           Return _eCITSTEST_ProbeChannelSelection
       End Get
       Set(ByVal Value As MConstants.eCITS_PROBE_CHANNEL_SELECTION)
           _eCITSTEST_ProbeChannelSelection = Value
       End Set
   End Property



#End Region

#Region "Public Methods"

   ''' <summary>
   ''' Copies values into the CITS test fields in three groups: identity and tolerance values from
   ''' this structure, display and tolerance-mode values from the global settings, and probe type
   ''' and channel chosen by the requested probe kind. The global object must not be Nothing: the
   ''' first three assignments finish before the first access to it throws a NullReferenceException,
   ''' leaving this object partly updated. The ByRef parameter is never reassigned.
   ''' </summary>
   Public Sub Assign_CITs_Test_Settings_From_Global_Defaults(ByRef pCitsGlobalSettings As CCITS_GlobalSettings, ByVal pintProbeChannelType As Integer)

       ' Reads the structure's current values, so its name, target impedance, signal layer and
       ' tolerance must be set before this call; later changes to them are not propagated.
       Me.CITSTEST_StructureDescription = Me.Structure_Name
       Me.CITSTEST_Impedance = Me.TargetImpedance
       ' Only the first signal layer is used, even when the structure also has a second signal
       ' layer.
       Me.CITSTEST_SignalLayer = Me.SignalLayer1

       Me.CITSTEST_Horizontal_Units = pCitsGlobalSettings.Horizontal_Units
       Me.CITSTEST_Horizontal_TestFrom = pCitsGlobalSettings.Horizontal_TestFrom
       Me.CITSTEST_Horizontal_TestTo = pCitsGlobalSettings.Horizontal_TestTo
       Me.CITSTEST_Horizontal_TestMethod = pCitsGlobalSettings.Horizontal_TestMethod

       Me.CITSTEST_Vertical_OhmsPerDivision = pCitsGlobalSettings.Vertical_OhmsPerDivision

       Me.CITSTEST_ToleranceLocked = pCitsGlobalSettings.ToleranceLocked
       Me.CITSTEST_ToleranceMode = pCitsGlobalSettings.ToleranceMode
       ' Plus and minus both receive the same TargetTolerance, so the band starts symmetric; for
       ' example, a tolerance of 5 makes both the plus and minus values 5 around
       ' CITSTEST_Impedance.
       Me.CITSTEST_Tolerance_Plus = Me.TargetTolerance
       Me.CITSTEST_Tolerance_Minus = Me.TargetTolerance
       Me.CITSTEST_UnbalancedWarningLimit = pCitsGlobalSettings.UnbalancedWarningLimit

       ' The integer argument is compared with the enum's values; a value matching neither
       ' SINGLE_ENDED nor DIFFERENTIAL skips both branches, so the probe test type and channel
       ' selection keep their previous values.
       If pintProbeChannelType = MConstants.eCITS_PROBE_TEST_TYPE.SINGLE_ENDED Then
           Me.CITSTEST_ProbeTestType = MConstants.eCITS_PROBE_TEST_TYPE.SINGLE_ENDED
           ' Channel selection comes from the global default for the same probe type, so after a
           ' recognised call the type and channel always belong together.
           Me.CITSTEST_ProbeChannelSelection = pCitsGlobalSettings.ProbeChannelSelection_SingleEnded
       ElseIf pintProbeChannelType = MConstants.eCITS_PROBE_TEST_TYPE.DIFFERENTIAL Then
           Me.CITSTEST_ProbeTestType = MConstants.eCITS_PROBE_TEST_TYPE.DIFFERENTIAL
           Me.CITSTEST_ProbeChannelSelection = pCitsGlobalSettings.ProbeChannelSelection_Differential
       End If

   End Sub

   ''' <summary>
   ''' Returns True at the first field that differs and False only when every compared field
   ''' matches. It covers ID, name, number, the eight geometry values, both signal and reference
   ''' layers, target tolerance and impedance, the eight loss values and the generation flag. It
   ''' skips the image, the three type enums and every CITSTEST field. Passing Nothing throws a
   ''' NullReferenceException at the first comparison.
   ''' </summary>
   Public Function IsDifferentTo(ByRef cstruct As CStructure) As Boolean

       If Me._StructureID <> cstruct.Structure_ID Then Return True
       ' Uses Visual Basic string comparison, under which a Nothing name and an empty name compare
       ' equal and so do not count as a difference.
       If Me._StructureName <> cstruct.Structure_Name Then Return True
       If Me._StructureNumber <> cstruct.Structure_Number Then Return True
       ' Exact Single comparison; a NaN in either object makes the field compare as different
       ' every time, even when both sides hold NaN.
       If Me._Structure_W1_Value <> cstruct.Structure_W1 Then Return True
       If Me._Structure_W2_Value <> cstruct.Structure_W2 Then Return True
       If Me._Structure_S1_Value <> cstruct.Structure_S1 Then Return True
       If Me._Structure_G1_Value <> cstruct.Structure_G1 Then Return True
       If Me._Structure_G2_Value <> cstruct.Structure_G2 Then Return True
       If Me._Structure_O1_Value <> cstruct.Structure_O1 Then Return True
       If Me._Structure_D1_Value <> cstruct.Structure_D1 Then Return True
       If Me._Structure_T1_Value <> cstruct.Structure_T1 Then Return True

       If Me._signalLayer1 <> cstruct.SignalLayer1 Then Return True
       If Me._signalLayer2 <> cstruct.SignalLayer2 Then Return True

       If Me._ref_plane_layer_upper <> cstruct.RefPlaneLayerUpper Then Return True
       If Me._ref_plane_layer_lower <> cstruct.RefPlaneLayerLower Then Return True

       If Me._targetTolerance <> cstruct.TargetTolerance Then Return True
       If Me._targetImpedance <> cstruct.TargetImpedance Then Return True

       If Me._Loss_Structure_Trace_Width_Probe_Exit <> cstruct.Loss_Structure_Trace_Width_Probe_Exit Then Return True
       If Me._Loss_Structure_Trace_Width_Lead_In <> cstruct.Loss_Structure_Trace_Width_Lead_In Then Return True
       If Me._Loss_Structure_Signal_Pad_Size <> cstruct.Loss_Structure_Signal_Pad_Size Then Return True
       If Me._Loss_Structure_AntiPad_Additional_Size <> cstruct.Loss_Structure_AntiPad_Additional_Size Then Return True
       If Me._Loss_Structure_Via_Hole_Size <> cstruct.Loss_Structure_Via_Hole_Size Then Return True
       If Me._Loss_Structure_Via_Hole_Layer_Start <> cstruct.Loss_Structure_Via_Hole_Layer_Start Then Return True
       If Me._Loss_Structure_Via_Hole_Layer_End <> cstruct.Loss_Structure_Via_Hole_Layer_End Then Return True
       If Me._Loss_Structure_SET2SEIL_Trace_Separation <> cstruct.Loss_Structure_SET2SEIL_Trace_Separation Then Return True

       ' Reads the other instance's private field instead of its ToBeGenerated property; the
       ' result is the same because the property just returns that field.
       If Me._blnToBeGenerated <> cstruct._blnToBeGenerated Then Return True

       Return False
   End Function

''' <summary>
''' Builds a name=value summary where each entry ends with a newline plus tab, so every line after
''' the first is indented by one tab and the text ends with a trailing newline and tab. CStr formats
''' Single values with the current culture, so the decimal separator can differ between machines.
''' </summary>
Public Overrides Function ToString() As String

	Dim sbSummary As New StringBuilder(String.Empty)

       ' The ID entry uses String.Format while the rest use concatenation, but both give the same
       ' entry layout.
       sbSummary.Append(String.Format("Structure ID={0}{1}{2}", Me._StructureID, ControlChars.NewLine, ControlChars.Tab))
	' A Nothing name concatenates as empty, producing the label with no value after it.
	sbSummary.Append("Structure Name=" & Me._StructureName & ControlChars.NewLine & ControlChars.Tab)

       sbSummary.Append("Sig Layer1 =" & CStr(Me._signalLayer1) & ControlChars.NewLine & ControlChars.Tab)
       sbSummary.Append("Sig Layer2 =" & CStr(Me._signalLayer2) & ControlChars.NewLine & ControlChars.Tab)
       sbSummary.Append("Ref Layer Upper =" & CStr(Me._ref_plane_layer_upper) & ControlChars.NewLine & ControlChars.Tab)
       sbSummary.Append("Ref Layer Lower =" & CStr(Me._ref_plane_layer_lower) & ControlChars.NewLine & ControlChars.Tab)

       ' CStr on the enum writes its numeric value rather than the member name.
       sbSummary.Append("Structure Type=" & CStr(Me._StructureMainType) & ControlChars.NewLine & ControlChars.Tab)
	sbSummary.Append("Structure Number=" & CStr(Me._StructureNumber) & ControlChars.NewLine & ControlChars.Tab)

	sbSummary.Append("W1=" & CStr(Me._Structure_W1_Value) & ControlChars.NewLine & ControlChars.Tab)
	sbSummary.Append("W2=" & CStr(Me._Structure_W2_Value) & ControlChars.NewLine & ControlChars.Tab)

	sbSummary.Append("S1=" & CStr(Me._Structure_S1_Value) & ControlChars.NewLine & ControlChars.Tab)

	sbSummary.Append("G1=" & CStr(Me._Structure_G1_Value) & ControlChars.NewLine & ControlChars.Tab)
	sbSummary.Append("G2=" & CStr(Me._Structure_G2_Value) & ControlChars.NewLine & ControlChars.Tab)

	sbSummary.Append("D1=" & CStr(Me._Structure_D1_Value) & ControlChars.NewLine & ControlChars.Tab)
	sbSummary.Append("T1=" & CStr(Me._Structure_T1_Value) & ControlChars.NewLine & ControlChars.Tab)

	sbSummary.Append("O1=" & CStr(Me._Structure_O1_Value) & ControlChars.NewLine & ControlChars.Tab)

       ' Target impedance and tolerance appear under the short labels ZO and TOL.
       sbSummary.Append("ZO=" & CStr(Me._targetImpedance) & ControlChars.NewLine & ControlChars.Tab)
       sbSummary.Append("TOL=" & CStr(Me._targetTolerance) & ControlChars.NewLine & ControlChars.Tab)

       sbSummary.Append("Loss_Trace_Width_Probe_Exit =" & CStr(Me._Loss_Structure_Trace_Width_Probe_Exit) & ControlChars.NewLine & ControlChars.Tab)
       sbSummary.Append("Loss_Trace_Width_Lead_In =" & CStr(Me._Loss_Structure_Trace_Width_Lead_In) & ControlChars.NewLine & ControlChars.Tab)
       sbSummary.Append("Loss_Signal_Pad_Size =" & CStr(Me._Loss_Structure_Signal_Pad_Size) & ControlChars.NewLine & ControlChars.Tab)
       sbSummary.Append("Loss_AntiPad_Additional_Size =" & CStr(Me._Loss_Structure_AntiPad_Additional_Size) & ControlChars.NewLine & ControlChars.Tab)
       sbSummary.Append("Loss_Via_Hole_Size =" & CStr(Me._Loss_Structure_Via_Hole_Size) & ControlChars.NewLine & ControlChars.Tab)
       sbSummary.Append("Loss_Via_Layer_Start =" & CStr(Me._Loss_Structure_Via_Hole_Layer_Start) & ControlChars.NewLine & ControlChars.Tab)
       sbSummary.Append("Loss_Via_Layer_End =" & CStr(Me._Loss_Structure_Via_Hole_Layer_End) & ControlChars.NewLine & ControlChars.Tab)

       ' Boolean.ToString writes True or False.
       sbSummary.Append("To Be Generated=" & Me._blnToBeGenerated.ToString & ControlChars.NewLine & ControlChars.Tab)

       Return sbSummary.ToString

   End Function


   ' Default Loss Maco Parameter Value Settings: 
   Public Function Get_SET2DIL_LossParam_Defaults(ByVal psngUnitsFactor As Single) As (Single, Single, Single, Single, Single, Single)

       ' Returns six values in the order probe-exit width, lead-in width, signal pad size, antipad
       ' additional size, via hole size and SET2SEIL trace separation. Each default is multiplied
       ' by psngUnitsFactor, so a factor of 1 returns the stored defaults and a factor of 2
       ' doubles each. The object's own loss fields are neither read nor changed, so the caller
       ' must assign the results.
       Return (_sngDEFAULT_LOSS_SET2DIL_TRACEWIDTH_PROBEEXIT_INCH * psngUnitsFactor, _sngDEFAULT_LOSS_SET2DIL_TRACEWIDTH_LEADIN_INCH * psngUnitsFactor, _sngDEFAULT_LOSS_SET2DIL_SIGNALPAD_SIZE_INCH * psngUnitsFactor,
           _sngDEFAULT_LOSS_SET2DIL_ANTIPAD_ADDITIONAL_INCH * psngUnitsFactor, _sngDEFAULT_LOSS_SET2DIL_VIAHOLE_SIZE_INCH * psngUnitsFactor, _sngDEFAULT_LOSS_SET2SEIL_TRACESEPARATION_INCH * psngUnitsFactor)

   End Function

   ' Default Loss Maco Parameter Value Settings based on selected loss structure: 
   Public Function Get_DELTA_L_LossParam_Defaults(ByVal psngUnitsFactor As Single) As (Single, Single, Single, Single, Single)

       ' Same scaling as the SET2DIL defaults but with only five values and no trace separation,
       ' so callers unpacking the tuple must expect probe-exit, lead-in, pad, antipad and via-hole
       ' values in that order.
       Return (_sngDEFAULT_LOSS_DELTAL_TRACEWIDTH_PROBEEXIT_INCH * psngUnitsFactor, _sngDEFAULT_LOSS_DELTAL_TRACEWIDTH_LEADIN_INCH * psngUnitsFactor, _sngDEFAULT_LOSS_DELTAL_SIGNALPAD_SIZE_INCH * psngUnitsFactor, _sngDEFAULT_LOSS_DELTAL_ANTIPAD_ADDITIONAL_INCH * psngUnitsFactor, _sngDEFAULT_LOSS_DELTAL_VIAHOLE_SIZE_INCH * psngUnitsFactor)

   End Function


#End Region

   End Class
