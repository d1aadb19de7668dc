Option Explicit On
Option Strict Off

Imports Metrics
Imports ControlledImpedanceStructures

Partial Public NotInheritable Class CStyleEngine_Style_SMA_02

	'holds a reference to the main coupon engine module.
	'there can be only one main engine, and all other engines will need to know the handle to this engine
	'to be able to access other engines
    Private ReadOnly _cEngineRef As CCouponEngine

  Public ReadOnly Property CEngineRef() As CCouponEngine
	  Get
		  CEngineRef = _cEngineRef 'set handle to external engine
	  End Get
	End Property

	''' <summary>
	''' The reference is only stored. The argument is never reassigned.
	''' </summary>
	Sub New(ByRef a_CEngRef As CCouponEngine)
		_cEngineRef = a_CEngRef 'set handle to this coupon engine

  End Sub

	'***************Coupon Specific Properties****************

	'extents of the structures (used to determine ordering during placement)
	Private _sngLastStructureYExtent As Single = 0

	Public ReadOnly Property StructuresTopExtent()
		Get
			Return _sngLastStructureYExtent
		End Get
	End Property

  Private _blnCouponTooShort As Boolean = False
  Private _blnImpTextOutOfCouponBoundary As Boolean = False

  Private _blnImpText_PadCollision As Boolean = False

  '***********************************************************
  'CoplanarWaveguide Component specific errors

  Private _blnCopWaveguideSmallerThanHole As Boolean = False
  Private _blnViaHolesLargerThanSignalPads As Boolean = False
  Private _blnViaHolesLargerThanGroundPads As Boolean = False

  Private ReadOnly _ErrorColl As New CCouponError_Collection 'object that will be used to add, delete errors
  ''' <summary>
  ''' Loaded when the object is created. Assembly.Load throws if the assembly cannot be found.
  ''' </summary>
  Private ReadOnly _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource") 'used for localization of strings
  Private ReadOnly _locErrorStringResource As New System.Resources.ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)

	Private _sngStructureRight_Extent As Single
	'*************************************************************************************
	Public Sub Generate()
    'use this routine to generate the GERBER features for the selected coupon style
    'the only required input is a reference to a CCouponEngine object
    'this contains all other objects (strackup, structures, etc)
    '***************coupon specific properties*******************

    _sngStructureRight_Extent = 0 'reset this, as we are bound to create a new coupon

    _cEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_SMA_2

    'reset error flags
    _blnImpTextOutOfCouponBoundary = False 'reset error flags
    _blnImpText_PadCollision = False
    '********************************************************
    _blnCouponTooShort = False
    'CoplanarWaveguide Errors
    _blnCopWaveguideSmallerThanHole = False
    _blnViaHolesLargerThanSignalPads = False
    _blnViaHolesLargerThanGroundPads = False

		'********************************************************

		_sngLastStructureYExtent = 0

		' The footprint must be generated before any structure routine, because they all read
		' ProbeFootPrintArray_SMA.
		_cEngineRef.Probe.Generate_SMA_ProbeFootPrint()

		Dim pntFirstSignalPin As PointF
		Dim intSignalPadID As Integer = 1 'start with pad #1 for signal structures (per coupon)
		Dim intGroundPadID As Integer = 1 'start with pad #1 ground structures (per coupon)
    Dim structuretype As MConstants.eSTRUCTURE_MAINTYPE
    Dim sizUserTextSize As SizeF
    'ok now lets walk through the structures in used order
    Dim pntUserTextPosition As PointF
    For intLayerCounter As Integer = 0 To _cEngineRef.StackupRef.LayersList.Count - 1

      ' The start position is reset for each layer, so every layer places the same structures at
      ' the same coordinates and the pads line up through the stack.
      pntFirstSignalPin = New PointF(_cEngineRef.STYLE_SMA2_FirstStructureOffset.X, _cEngineRef.STYLE_SMA2_FirstStructureOffset.Y) 'set initial offset
      'reset the signal pad number to 1 after each structure
      intSignalPadID = 1
      intGroundPadID = 1

      ' Every structure routine runs once per layer. Per-layer items such as pads and anti-pads
      ' are therefore created on each layer.
      For intStructure As Integer = 0 To _cEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1

        Dim Curr_Structure As CStructure = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructure)

        ' Structures not marked for generation are skipped completely. They take no position and
        ' no pad numbers.
        If _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructure).ToBeGenerated = True Then

          structuretype = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructure).Structure_MainType

          'only regular single ended structures are supported by the specific coupon style
          If CStructuresMain.IsTypeOnlyRegularSingleEnded(structuretype).Item1 = True Then

            Generate_SMA2_SingleEndedStructure(intSignalPadID, intGroundPadID, intStructure, pntFirstSignalPin, intLayerCounter)

            'only regular differential structures are supported by the specific coupon style
          ElseIf CStructuresMain.IsTypeOnlyRegularDifferential(structuretype).Item1 = True Then

            Generate_SMA2_DifferentialStructure(intSignalPadID, intGroundPadID, intStructure, pntFirstSignalPin, intLayerCounter)

          Else
            'check if we have one of the coplanar strip structures used for the current layer
            If CStructuresMain.IsTypeAnyCoplanarStrips(structuretype) = True Then

              ' This runs once per layer, so a coplanar strip structure is added to the
              ' incompatible list only while processing the first layer.
              If intLayerCounter = 0 Then
                _cEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(intStructure, Curr_Structure.Structure_ID, Curr_Structure.Structure_Name, Curr_Structure.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.StructureUnsupportedForStyle))
              End If

            Else

              If CStructuresMain.IsTypeOnlySingleEndedCoplanarWaveguide(structuretype).Item1 = True Then

                Generate_SMA2_SingleEndedCoplanarWaveguideStructure(intSignalPadID, intGroundPadID, intStructure, pntFirstSignalPin, intLayerCounter)

              ElseIf CStructuresMain.IsTypeOnlyDifferentialCoplanarWaveguide(structuretype).Item1 = True Then


                Generate_SMA2_DifferentialCoplanarWaveguideStructure(intSignalPadID, intGroundPadID, intStructure, pntFirstSignalPin, intLayerCounter)
              ElseIf CStructuresMain.IsTypeOnlyBroadside(structuretype) Then

                Generate_SMA2_BroadsideStructure(intSignalPadID, intGroundPadID, intStructure, pntFirstSignalPin, intLayerCounter)

              End If

            End If
          End If

        End If
      Next intStructure

    Next intLayerCounter

    'now lets add the coupon size
    Generate_CouponSize()

    'add power planes
    For intLayerCounter As Integer = 0 To _cEngineRef.StackupRef.LayersList.Count - 1
      If _cEngineRef.StackupRef.LayersList(intLayerCounter).LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(_cEngineRef.StackupRef.LayersList(intLayerCounter).LayerNumber) Then
        ' The plane is centred at half the coupon height and cut back on both sides. For example,
        ' 500 - 2 * 20 = 460.
        Dim sngPowerPlane_Area_Height = _cEngineRef.CouponSize.Height - _cEngineRef.PowerPlane_Edge_Cutback * 2

        Dim pntPower_Plane_Start = New PointF(0 + _cEngineRef.PowerPlane_Edge_Cutback, _cEngineRef.CouponSize.Height / 2)
        ' For example, a width of 1000 with a cutback of 20 gives a plane from X 20 to X 960.
        Dim pntPower_Plane_End = New PointF(_cEngineRef.CouponSize.Width - _cEngineRef.PowerPlane_Edge_Cutback * 2, _cEngineRef.CouponSize.Height / 2)

        'plane length
        Dim sngPowerPlane_Length = pntPower_Plane_Start.X + (pntPower_Plane_End.X - pntPower_Plane_Start.X)

        _cEngineRef.AddPlane(pntPower_Plane_Start, pntPower_Plane_End, sngPowerPlane_Area_Height, sngPowerPlane_Length, _cEngineRef.StackupRef.LayersList(intLayerCounter).LayerNumber)
      End If

    Next

    Generate_Coupon_Outline()

    'rendering reference code data (gerber comments)
    sizUserTextSize = _cEngineRef.GetGerberStringSize_UserDefinedText()

    ' The user text is centred on the top edge. For example, (1000 - 300) / 2 = 350.
    pntUserTextPosition = New PointF(_cEngineRef.CouponSize.Width / 2, _cEngineRef.CouponSize.Height)
    pntUserTextPosition.X -= sizUserTextSize.Width / 2

    'add the user defined text
    If _cEngineRef.AllText_On_UpperSurfaceLayer_On = True Then
      _cEngineRef.Generate_User_Defined_Text_Top_Layer(pntUserTextPosition)
    End If

    If _cEngineRef.AllText_On_LowerSurfaceLayer_On Then
      _cEngineRef.Generate_User_Defined_Text_Bottom_Layer(pntUserTextPosition)
    End If

		' Copper thieving runs after all other copper has been added.
		If _cEngineRef.CopperThievingOn Then
			_cEngineRef.Generate_Copper_Thieving_For_Layers()
		End If

    'Errors //////////////////////////////////////////////////////////////////////////////////////////
    If _blnImpTextOutOfCouponBoundary = True Then

      'Impedance text cannot be generated outside Coupon Boundaries
      Select Case _cEngineRef.Units
        Case Metrics.CUnits.eUNITS.UNKNOWN
        Case Metrics.CUnits.eUNITS.MILS
        Case Metrics.CUnits.eUNITS.INCH
        Case Metrics.CUnits.eUNITS.MM
      End Select

    End If

    ' These flags are recalculated on every run. A via hole equal to a pad size is not flagged.
    If _cEngineRef.STYLE_SMA2_Via_Hole_Size > _cEngineRef.STYLE_SMA2_Signal_Pad_Size Then
      _blnViaHolesLargerThanSignalPads = True
    Else
      _blnViaHolesLargerThanSignalPads = False
    End If

    If _cEngineRef.STYLE_SMA2_Via_Hole_Size > _cEngineRef.STYLE_SMA2_Ground_Pad_Size Then
      _blnViaHolesLargerThanGroundPads = True
    Else
      _blnViaHolesLargerThanGroundPads = False
    End If

    'check if we can accommodate the structures on the current board stackup
    _cEngineRef.DisableStructuresOnIncompatibleList()

  End Sub

  ''' <summary>
  ''' Returns the index of the first structure in the used list whose type this style can render on
  ''' the given layer, not a layer number. Coplanar waveguides count only when the layer is a mixed
  ''' layer processed as a plane. If nothing matches, the result is 0, which is also the first list
  ''' index.
  ''' </summary>
  Private Function FindFirstAllowableStructureToBeRendered(ByRef a_intLayerIndex As Integer) As Integer
    'for the specific index used (1 - N) - see if a structure can be constructed on it.
    'if so - then return the layer number - otherwise return 0 (no structures to be placed)

    Dim l_intFirstStructure As Integer

    Dim ActualLayerNumber = _cEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber


    For intStructure As Integer = 0 To _cEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1

      If _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructure).ToBeGenerated = False Then Continue For

      Dim structuretype As MConstants.eSTRUCTURE_MAINTYPE = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructure).Structure_MainType

      'only regular single ended structures are supported by the specific coupon style
      If CStructuresMain.IsTypeOnlyRegularSingleEnded(structuretype).Item1 = True OrElse CStructuresMain.IsTypeOnlyRegularDifferential(structuretype).Item1 = True OrElse CStructuresMain.IsTypeOnlyBroadside(structuretype) Then
        l_intFirstStructure = intStructure
        Exit For
      ElseIf CStructuresMain.IsTypeAnyCoplanarWaveguide(structuretype) AndAlso _cEngineRef.IsMixedLayerProcessedAsPlane(ActualLayerNumber) Then

        l_intFirstStructure = intStructure
        Exit For
      End If

    Next

    Return l_intFirstStructure

  End Function

	''' <summary>
	''' Keeps the largest ground-pad centre X seen during one Generate run. Pad half-widths are not
	''' included. The value only grows until Generate resets it.
	''' </summary>
	Private Sub DetermineExtentOfStructure_OutsideCoupon(ByVal pntGnd1 As PointF,
                                                       ByVal pntGnd2 As PointF,
                                                       ByVal pntGnd3 As PointF,
                                                       ByVal pntGnd4 As PointF,
                                                       ByVal pntGnd5 As PointF,
                                                       ByVal pntGnd6 As PointF,
                                                       ByVal pntGnd7 As PointF,
                                                       ByVal pntGnd8 As PointF)

		'check RIGHT extents
		If pntGnd1.X >= _sngStructureRight_Extent Then _sngStructureRight_Extent = pntGnd1.X
		If pntGnd2.X >= _sngStructureRight_Extent Then _sngStructureRight_Extent = pntGnd2.X
		If pntGnd3.X >= _sngStructureRight_Extent Then _sngStructureRight_Extent = pntGnd3.X
		If pntGnd4.X >= _sngStructureRight_Extent Then _sngStructureRight_Extent = pntGnd4.X
		If pntGnd5.X >= _sngStructureRight_Extent Then _sngStructureRight_Extent = pntGnd5.X
		If pntGnd6.X >= _sngStructureRight_Extent Then _sngStructureRight_Extent = pntGnd6.X
		If pntGnd7.X >= _sngStructureRight_Extent Then _sngStructureRight_Extent = pntGnd7.X
		If pntGnd8.X >= _sngStructureRight_Extent Then _sngStructureRight_Extent = pntGnd8.X

	End Sub

	Private Sub Generate_SMA2_SingleEndedStructure(ByRef a_intSignalID As Integer, ByRef a_intGroundID As Integer, ByRef a_intStructureIndex As Integer, ByRef a_pntFirstSignalPin As PointF, ByRef a_intLayerIndex As Integer)

		'this routine will generate a simple single ended trace structure + pads
		'each coupon part will be tied to a structure (differential or single-ended).
    'routine returns the next structure ID in a_intSignalID to use as part of the reference name
    'so, a program call should always pass the next working variable from the calling routine to keep track of
    'the total count as a continous running variable

    'scaling factor to add the conf to the computed circuit features
    Dim sngStructureLeftExtent_X As Single = 0

    ' Probe footprint positions are scaled by this factor, while the STYLE_SMA2 sizes and the
    ' trace length are used unscaled.
    Dim sngConversionFactor As Single = GetUnitsConversionFactor()

    ' a_pntFirstSignalPin is ByRef and carries the position from one structure to the next.
    ' Footprint element 0 is added again on every call, so any nonzero offset builds up once per
    ' structure.
    a_pntFirstSignalPin.X += _cEngineRef.Probe.ProbeFootPrintArray_SMA(0).Position.X * sngConversionFactor
    a_pntFirstSignalPin.Y += _cEngineRef.Probe.ProbeFootPrintArray_SMA(0).Position.Y * sngConversionFactor

    Dim pntSig1 As PointF = New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y)
    ' The trace runs horizontally, and the second signal pad sits one trace length to the right.
    Dim pntSig2 As PointF = New PointF(pntSig1.X + _cEngineRef.STYLE_SMA2_TraceLength, pntSig1.Y)

    'extents of the ground pads
    Dim pntGnd1 As PointF = New PointF(pntSig1.X + _cEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngConversionFactor,
                                       pntSig1.Y + _cEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * sngConversionFactor)
    Dim pntGnd2 As PointF = New PointF(pntSig1.X + _cEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * sngConversionFactor,
                                       pntSig1.Y + _cEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * sngConversionFactor)
    Dim pntGnd3 As PointF = New PointF(pntSig1.X + _cEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngConversionFactor,
                                       pntSig1.Y + _cEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * sngConversionFactor)
    Dim pntGnd4 As PointF = New PointF(pntSig1.X + _cEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * sngConversionFactor,
                                       pntSig1.Y + _cEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * sngConversionFactor)

    Dim pntGnd5 As PointF = New PointF(pntSig2.X + _cEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngConversionFactor,
                                       pntSig2.Y + _cEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * sngConversionFactor)
    Dim pntGnd6 As PointF = New PointF(pntSig2.X + _cEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * sngConversionFactor,
                                       pntSig2.Y + _cEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * sngConversionFactor)
    Dim pntGnd7 As PointF = New PointF(pntSig2.X + _cEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngConversionFactor,
                                       pntSig2.Y + _cEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * sngConversionFactor)
    Dim pntGnd8 As PointF = New PointF(pntSig2.X + _cEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * sngConversionFactor,
                                       pntSig2.Y + _cEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * sngConversionFactor)

    'extents due to flash width
    sngStructureLeftExtent_X = pntGnd1.X - _cEngineRef.STYLE_SMA2_Ground_Pad_Size / 2

    'check the extents of the structure relative to the coupon.
    DetermineExtentOfStructure_OutsideCoupon(pntGnd1, pntGnd2, pntGnd3, pntGnd4, pntGnd5, pntGnd6, pntGnd7, pntGnd8)

    'layer number
    Dim intLayerNumber As Integer = _cEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber

    'output the structure onto the board

		'determine the width of the trace
    Dim sngTraceWidth As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_W1


    'output signal traces and pads
    Dim HoleLayerData As MConstants_MISC.structHOLELAYER_DATA
    HoleLayerData = Get_DrillHole_StartEnd_Layer()

    Dim BlnFirstStructure As Boolean = False
    Dim l_intFirstStructure As Integer = FindFirstAllowableStructureToBeRendered(a_intLayerIndex)

    If a_intStructureIndex = l_intFirstStructure Then
      BlnFirstStructure = True
    Else
      BlnFirstStructure = False
    End If

    Dim AssocNetNumber_Signal As Integer
    If _cEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1 = intLayerNumber Then
      AssocNetNumber_Signal = _cEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID
    Else
      ' Pads on layers other than the structure's own signal layer get a negative net number
      ' derived from the structure ID, so they stay apart from the signal-layer net. For example,
      ' ID 3 gives -1003.
      AssocNetNumber_Signal = -1000 - _cEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID
    End If

    'add the via holes
    Dim lngTopMostLayerNumber As Integer

    ' Anti-pads are cut only on plane layers or mixed layers processed as planes. Their diameter
    ' is the signal pad size plus the addition, for example 60 + 20 = 80.
    If (_cEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse
        _cEngineRef.IsMixedLayerProcessedAsPlane(_cEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber) = True) Then

      _cEngineRef.Add_AntiPad(pntSig1, MConstants_MISC.eSHAPE.ROUND, a_intSignalID, (_cEngineRef.STYLE_SMA2_Signal_Pad_Size + _cEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size), intLayerNumber)
      _cEngineRef.Add_AntiPad(pntSig2, MConstants_MISC.eSHAPE.ROUND, a_intSignalID + 1, (_cEngineRef.STYLE_SMA2_Signal_Pad_Size + _cEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size), intLayerNumber)

    End If


    'add the signal pads
    _cEngineRef.AddPad_Signal(AssocNetNumber_Signal, a_intSignalID, pntSig1, MConstants_MISC.eSHAPE.ROUND, _cEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNumber)

    _cEngineRef.AddPad_Signal(AssocNetNumber_Signal, a_intSignalID + 1, pntSig2, MConstants_MISC.eSHAPE.ROUND, _cEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNumber)

    ' Each structure uses two signal pad numbers, n at the start and n + 1 at the end.
    a_intSignalID += 2

    'add the ground pads
    If BlnFirstStructure = True OrElse _cEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = False Then

      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID, pntGnd1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))
      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 1, pntGnd2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))
      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 2, pntGnd3, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))
      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 3, pntGnd4, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))

      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 4, pntGnd5, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))
      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 5, pntGnd6, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))
      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 6, pntGnd7, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))
      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 7, pntGnd8, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))

      a_intGroundID += 8
    Else
      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID, pntGnd1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))
      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 1, pntGnd2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))

      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 2, pntGnd5, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))
      _cEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 3, pntGnd6, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New System.Drawing.SizeF(_cEngineRef.STYLE_SMA2_Ground_Pad_Size, _cEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber))

      a_intGroundID += 4
    End If

    ' Holes span from the start layer to the end layer, so they are added only while processing
    ' the first entry in the layer list. This stops each drill being repeated on every layer.
    lngTopMostLayerNumber = _cEngineRef.StackupRef.LayersList(0).LayerNumber 'assume that the top layer corresponds to the lowest layer number in use

    If intLayerNumber = lngTopMostLayerNumber Then
      'only add for the top most layer (since holes go through all layers)
      _cEngineRef.AddHole(pntSig1, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)
      _cEngineRef.AddHole(pntSig2, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)

      'via holes
      If BlnFirstStructure = True OrElse _cEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = False Then

        _cEngineRef.AddHole(pntGnd1, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)
        _cEngineRef.AddHole(pntGnd2, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)
        _cEngineRef.AddHole(pntGnd3, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)
        _cEngineRef.AddHole(pntGnd4, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)

        _cEngineRef.AddHole(pntGnd5, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)
        _cEngineRef.AddHole(pntGnd6, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)
        _cEngineRef.AddHole(pntGnd7, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)
        _cEngineRef.AddHole(pntGnd8, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)


      Else
        _cEngineRef.AddHole(pntGnd1, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)
        _cEngineRef.AddHole(pntGnd2, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)

        _cEngineRef.AddHole(pntGnd5, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)
        _cEngineRef.AddHole(pntGnd6, _cEngineRef.STYLE_SMA2_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer)

      End If

    End If

    'only signal layers have traces drawn
    If _cEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1 = intLayerNumber Then
      If (_cEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse
          _cEngineRef.IsMixedLayerProcessedAsSignal(_cEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber) = True) Then

        _cEngineRef.AddTrace(_cEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID, pntSig1, pntSig2,
                               sngTraceWidth, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
      End If
    End If

    'add the text (note the text is only added for the first structure, since only one label is required per coupon
    '(to service the entire length)
    If _cEngineRef.AllText_On_UpperSurfaceLayer_On = True Then

      ' Each structure on the first layer gets its own label and arrow. The bottom-layer copy
      ' below is written reversed on the last layer.
      If intLayerNumber = _cEngineRef.StackupRef.FirstLayerNumber() Then
        '  Get information layer
        'set the position of the impedance text
        Dim strImpedanceText As String = GenerateImpedanceString(a_intStructureIndex, _cEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1)
        Dim sngReturnedText_X_Position As Single = GenerateGerberStringLines(New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y), strImpedanceText, AssocNetNumber_Signal, CInt(sngStructureLeftExtent_X))

        Dim strArrow As String = "->"
        GenerateGerberStringLines_ArrowSymbol(New PointF(sngReturnedText_X_Position, a_pntFirstSignalPin.Y), strArrow, AssocNetNumber_Signal, sngStructureLeftExtent_X, intLayerNumber)

      End If

    End If

    If _cEngineRef.AllText_On_LowerSurfaceLayer_On Then
      If intLayerNumber = _cEngineRef.StackupRef.LastLayerNumber() Then
        Dim strImpedanceText As String = GenerateImpedanceString(a_intStructureIndex, _cEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1)
        Dim sngReturnedText_X_Position As Single = GenerateGerberStringLines_Reversed(New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y), strImpedanceText, AssocNetNumber_Signal, CInt(sngStructureLeftExtent_X))
        Dim strArrow As String = "->"
        GenerateGerberStringLines_ArrowSymbol(New PointF(sngReturnedText_X_Position, a_pntFirstSignalPin.Y), strArrow, AssocNetNumber_Signal, sngStructureLeftExtent_X, intLayerNumber)
      End If
    End If

    'move to the next position offset
    a_pntFirstSignalPin.X = pntSig1.X

    Dim sngDistanceFromFirstPin As Single

    ' Sets the spacing to the next structure. With intermediate pads the step is twice footprint
    ' element 1's Y, otherwise four times. For example, with Y = 50 and a factor of 1 the step is
    ' 100 or 200.
    If _cEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = True Then
      sngDistanceFromFirstPin = _cEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * 2 * sngConversionFactor
      a_pntFirstSignalPin.Y = pntSig1.Y + sngDistanceFromFirstPin
    Else
      sngDistanceFromFirstPin = _cEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * 4 * sngConversionFactor
      a_pntFirstSignalPin.Y = pntSig1.Y + sngDistanceFromFirstPin
    End If


    ' Tracks the largest first-ground-pad Y across all structures and layers, which
    ' StructuresTopExtent exposes.
    If pntGnd1.Y > _sngLastStructureYExtent Then
      _sngLastStructureYExtent = pntGnd1.Y
    End If

  End Sub

End Class
