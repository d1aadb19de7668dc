Imports CouponEngine.MConstants_MISC
Imports StringTools
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.CStructuresMain
Imports System.Resources
Imports System.Reflection
''' <summary>
''' Builds one coupon style. Each generated structure is a fixed four-pin probe footprint with a
''' test trace, a reference trace and impedance text, and the structures stack downward. Call
''' Generate before CheckForErrors, because the error flags are only set during generation.
''' </summary>
Public NotInheritable Class CStyleEngine_Style_RIE
    '===============================================================
    '===============================================================
    Private ReadOnly _cEngineRef As CCouponEngine

    ''' <summary>
    ''' Holds the engine that owns every output collection (pads, traces, holes, strings, outline).
    ''' This class only adds to those collections and keeps its own layout state.
    ''' </summary>
    Public ReadOnly Property CEngineRef() As CCouponEngine
        Get
            CEngineRef = _cEngineRef
        End Get
    End Property

    ''' <summary>
    ''' Bottom-most Y reached so far by any generated structure. It is reset at the start of
    ''' Generate, and both the auto width and StructuresTopExtent are derived from it.
    ''' </summary>
    Private _sngLastStructureYExtent As Single = 0
    ''' <summary>
    ''' Largest X that any test trace end has reached across all structures. Generate_CouponSize
    ''' compares it with the coupon length, so it must be updated before that call.
    ''' </summary>
    Private _sngStructureRight_Extent As Single 'This indicates how far to the RIGHT
    'one of the structures extends. This variable is used to
    'detemine whether the Coupon length is too short to eccomodate all the Stuctures.

    'ERROR CHECKING FLAGS
    Private _blnCouponTooShort As Boolean = False

    ''' <summary>
    ''' These flags are set only after planes, outline and text have been generated, so they report
    ''' sizes and do not block drawing. The comparison is strict, so a hole equal to its pad is not
    ''' flagged.
    ''' </summary>
    Private _blnViaHolesLargerThanSignalPads As Boolean = False
    Private _blnViaHolesLargerThanGroundPads As Boolean = False

    ''' <summary>
    ''' The reference flag is only ever set to True, by the right-angle pattern, and is cleared only
    ''' at the start of Generate. The test trace flag is fully recomputed in Generate_CouponSize.
    ''' </summary>
    Private _blnReferenceTraceOutOfCouponBoundary As Boolean = False
    Private _blnTestTraceOutOfCouponBoundary As Boolean = False

    ''' <summary>
    ''' This one collection instance is cleared and refilled by every CheckForErrors call. A
    ''' reference returned earlier therefore changes when CheckForErrors is called again.
    ''' </summary>
    Private ReadOnly _ErrorColl As CCouponError_Collection

    '----------------------------------------------
    Private ReadOnly _myResources As Reflection.Assembly
    ''' <summary>
    ''' Error titles and solutions are looked up by key in CheckForErrors. If a key is missing,
    ''' GetString returns Nothing rather than throwing.
    ''' </summary>
    Private ReadOnly _locStringResource As ResourceManager
    Private ReadOnly _locErrorStringResource As ResourceManager
    '----------------------------------------------

    Public ReadOnly Property StructuresTopExtent() 'indicates the first free Y extent that is available for all
        'future drawing below the last structure.
        Get
            ' Declared without a type, so callers receive an Object that boxes the Single extent.
            StructuresTopExtent = _sngLastStructureYExtent
        End Get
    End Property

    ''' <summary>
    ''' Loads the LocalizationResource assembly by name during construction. If it cannot be found,
    ''' Assembly.Load throws and no engine is created.
    ''' </summary>
    Public Sub New(ByRef a_CEngRef As CCouponEngine)
        MyBase.New()
        _cEngineRef = a_CEngRef

        _ErrorColl = New CCouponError_Collection

        '-------------------------------------------
        _myResources = System.Reflection.Assembly.Load("LocalizationResource")
        ' The base names must match the embedded resource names inside LocalizationResource, or
        ' every lookup returns Nothing.
        _locStringResource = New ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)
        _locErrorStringResource = New ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)
        '-------------------------------------------
    End Sub

    ''' <summary>
    ''' Runs the whole layout in a fixed order. Structures must come first because they set the
    ''' right and bottom extents. Generate_CouponSize needs those extents. Planes, outline and the
    ''' centered user text all read CouponSize, so they must follow it.
    ''' </summary>
    Public Sub Generate()
        _blnCouponTooShort = False

        _blnViaHolesLargerThanSignalPads = False
        _blnViaHolesLargerThanGroundPads = False

        _blnReferenceTraceOutOfCouponBoundary = False
        _blnTestTraceOutOfCouponBoundary = False
        '----------------------------------------------------
        CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_RIE
        '----------------------------------------------------
        _sngStructureRight_Extent = 0
        _sngLastStructureYExtent = 0

        ' The footprint must exist before the structure loop. Every structure reads entries 0 to 3
        ' of ProbeFootPrintArray_RIE, so fewer than four entries fail on the first structure.
        CEngineRef.Probe.Generate_RIE_ProbeFootprint()

        Dim tmpPinPt As PointF
        Dim tmpSignalPadIDCounter As Integer = 1 '(Starting Gerber Pad ID for Signal pins)
        Dim tmpGroundPadIDCounter As Integer = 1 '(Starting Gerber Pad ID for Ground pins)
        '----------------------------------------
        tmpPinPt = New PointF(CEngineRef.STYLE_RIE_FirstStructureOffset.X, CEngineRef.STYLE_RIE_FirstStructureOffset.Y)

        ' The pad ID counters restart at 1 on every Generate, so repeated runs produce the same
        ' IDs.
        tmpSignalPadIDCounter = 1 '(Starting Gerber ID for Signal pins)
        tmpGroundPadIDCounter = 1 '(Starting Gerber ID for Ground pins)

        ' The loop walks list positions, not generated structures. intStructureIndex is the
        ' position in StructuresUsedList, while the signal pad ID counter decides whether the
        ' spacing gap is added.
        For intStructureIndex As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1 Step 1
            With CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex)
                ' Structures not marked ToBeGenerated are skipped silently. They consume no pad
                ' IDs and are not reported as incompatible.
                If CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).ToBeGenerated Then
                    ' Only Item1 of the returned tuple decides eligibility. Every type that is not
                    ' a regular single-ended type goes to the incompatible list instead of being
                    ' drawn.
                    If ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularSingleEnded(CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType).Item1 Then
                        If _cEngineRef.STYLE_RIE_ZigZag_Routing_On Then
                            Generate_RIE_SingleEndedStructure_Saw_Pattern_On(tmpSignalPadIDCounter, tmpGroundPadIDCounter, intStructureIndex, tmpPinPt)
                        Else
                            Generate_RIE_SingleEndedStructure_Saw_Pattern_Off(tmpSignalPadIDCounter, tmpGroundPadIDCounter, intStructureIndex, tmpPinPt)
                        End If

                        ' Each structure uses two signal IDs (n and n+1) and two ground IDs.
                        ' Stepping by 2 keeps them unique: the first structure uses 1 and 2, the
                        ' second 3 and 4, the third 5 and 6.
                        tmpSignalPadIDCounter = tmpSignalPadIDCounter + 2
                        tmpGroundPadIDCounter = tmpGroundPadIDCounter + 2
                    Else
                        ' Recording the structure here lets DisableStructuresOnIncompatibleList
                        ' switch it off once generation has finished.
                        _cEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(intStructureIndex, .Structure_ID, .Structure_Name, .SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_SE_StructuresForThisStyle))
                    End If

                End If
            End With
        Next


        'GENERATE COUPON SIZE. THE COUPON SIZE IS GENERATED BASED ON THE PROBE FOOTPRINT 
        'AND ON THE NUMBER OF STRUCTURES GENERATED.
        Generate_CouponSize()

        '=================================================================================
        'GENERATE POWER PLANES WITH PULLBACKS ON PLANE LAYERS
        '=================================================================================
        For intStackLayerIndex As Integer = 0 To CEngineRef.StackupRef.LayersList.Count - 1
            ' Mixed layers processed as planes get the same full plane as true plane layers, so
            ' their antipads cut into real copper.
            If CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerNumber) Then
                Dim tmpPlaneSizeHeight As Single
                Dim startPoint As PointF
                Dim endPoint As PointF
                Dim tmpPlaneLength As Single

                '--------------------------------------------------------------------------------
                tmpPlaneSizeHeight = CEngineRef.CouponSize.Height - CEngineRef.PowerPlane_Edge_Cutback * 2
                ' The plane is inset by the cutback on the top and bottom edges. For example, a
                ' coupon height of 500 with a cutback of 20 gives a plane 460 high, centered at Y
                ' 250.
                startPoint = New PointF(0 + CEngineRef.PowerPlane_Edge_Cutback, CEngineRef.CouponSize.Height / 2)
                endPoint = New PointF(CEngineRef.CouponSize.Width - CEngineRef.PowerPlane_Edge_Cutback * 2, CEngineRef.CouponSize.Height / 2)
                tmpPlaneLength = startPoint.X + (endPoint.X - startPoint.X)
                CEngineRef.AddPlane(startPoint, endPoint, tmpPlaneSizeHeight, tmpPlaneLength, CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerNumber)
                '--------------------------------------------------------------------------------
            End If
        Next intStackLayerIndex

        ' The outline uses the final CouponSize, so it has to follow Generate_CouponSize.
        Generate_Coupon_Outline()

        'GENERATE USER TEXT
        Dim sizUserText As SizeF
        Dim pntUserTextDimension As PointF

        sizUserText = CEngineRef.GetGerberStringSize_UserDefinedText()
        ' The user text anchor sits on the coupon's bottom edge (Y = height).
        pntUserTextDimension = New PointF(CEngineRef.CouponSize.Width / 2, CEngineRef.CouponSize.Height)

        ' This centers the text horizontally. For example, a width of 2000 and text 400 wide gives
        ' a start X of 1000 - 200 = 800.
        pntUserTextDimension.X = pntUserTextDimension.X - sizUserText.Width / 2

        ' Labels come after the structures, so their string IDs follow the impedance strings
        ' already in GerberStringList.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
            'Generate User Text
            CEngineRef.Generate_User_Defined_Text_Top_Layer(pntUserTextDimension, -1)
            'Generate Coupon Text (Impedance Values etc.)
            Generate_Coupon_TextLabels()
        End If

        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            'Generate User Text
            CEngineRef.Generate_User_Defined_Text_Bottom_Layer(pntUserTextDimension, -1)
            'Generate Coupon Text (Impedance Values etc.)
            Generate_Coupon_TextLabels_Reversed()
        End If
        '=================================================================================

        If CEngineRef.CopperThievingOn Then
            'GENERATE COPPER THIEVING FOR ALL LAYERS UNLESS USER HAS ASSIGNED LAYERS
            CEngineRef.Generate_Copper_Thieving_For_Layers()
        End If

        ' The via size is compared with the pad sizes only after the whole layout is done. A via
        ' larger than its pad still gets drawn.
        If (CEngineRef.STYLE_RIE_Via_Hole_Size > CEngineRef.STYLE_RIE_Signal_Pad_Size) Then
            _blnViaHolesLargerThanSignalPads = True
        Else
            _blnViaHolesLargerThanSignalPads = False
        End If

        If (CEngineRef.STYLE_RIE_Via_Hole_Size > CEngineRef.STYLE_RIE_Ground_Pad_Size) Then
            _blnViaHolesLargerThanGroundPads = True
        Else
            _blnViaHolesLargerThanGroundPads = False
        End If

        '================================================================================================================
        'AFTER GENERATION HAS COMPLETED, DISABLE structures that were attempted but not generated
        '================================================================================================================
        _cEngineRef.DisableStructuresOnIncompatibleList()

    End Sub

    ''' <summary>
    ''' Draws one structure with a zigzag test trace. It runs once per stackup layer, placing
    ''' antipads, pads and, on the first layer only, holes. Traces and impedance text go only on the
    ''' structure's own signal layer. ppntFirstSignalPin is read as the cursor on entry and written
    ''' back for the next structure.
    ''' </summary>
    Private Sub Generate_RIE_SingleEndedStructure_Saw_Pattern_On(ByVal pintSignalID As Integer, ByVal pintGroundID As Integer, ByRef pintStructureIndex As Integer, ByRef ppntFirstSignalPin As PointF)
        'SAW TOOTH PATTERN
        Dim sngStructureConversionFactor As Single

        '---------------------------------------------------------------------------------------------------------------------
        'This sub will generate a Single-Ended RIE Project Style Structure, Using Microstrip/Stripline Traces.
        'There can be possibly MULTIPLE pins that make up the Structure Depending on the Selected the number of Microstrip/Stripline Signal layers
        '---------------------------------------------------------------------------------------------------------------------
        'SINGLE ENDED
        'GENERATE THE SIGNAL PINS FOR THE STRUCTURE
        'SEE RELEVANT COMMENTS FOR EACH SECTION IN VBPROJ:CEngineClass_Style1.VB
        '---------------------------------------------------------------------------------------------------------------------
        Dim tmpCouponPad_Ground1 As CCouponPad_Ground
        Dim tmpCouponPad_Ground2 As CCouponPad_Ground

        Dim tmpSignalPoint1 As PointF
        Dim tmpSignalPoint2 As PointF
        Dim tmpGroundPoint1 As PointF
        Dim tmpGroundPoint2 As PointF

        Dim tmpReferenceTraceEndPoint As PointF
        Dim tmpTestTraceEndPoint As PointF
        Dim tmpZigZagSegmentEndPoint As PointF

        Dim intStackLayerIndex As Integer
        Dim tmpStructureID As Integer 'CAN BE POSITIVE OR NEGATIVE

        'CALCULATE THE CONVERSION FACTOR BASED ON WHAT IS CURRENTLY SET BY THE USER.
        'IT COULD BE EITHER INCHES OR MILS OR MM. => CONVERT EVERYTHING TO MILS
        sngStructureConversionFactor = _cEngineRef.GetCurrentUnitsConversionFactor()

        ' No spacing is added before the first drawn structure. Signal pad IDs start at 1, so a
        ' higher ID means an earlier structure was already drawn.
        If (pintSignalID > 1) Then
            ppntFirstSignalPin.Y = ppntFirstSignalPin.Y + CEngineRef.STYLE_RIE_SpaceBetweenStructures
        End If

        'CALCULATE THE FIRST SIGNAL AND GROUND PIN BASED ON THE FIRST PIN LOCATION FOOTPRINT
        ppntFirstSignalPin.X = ppntFirstSignalPin.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(0).Position.X * sngStructureConversionFactor
        ppntFirstSignalPin.Y = ppntFirstSignalPin.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(0).Position.Y * sngStructureConversionFactor

        tmpSignalPoint1 = New PointF(ppntFirstSignalPin.X, ppntFirstSignalPin.Y)
        ' Entries 1 to 3 are offsets from signal pin 1, not from each other, so a change to entry
        ' 0 moves all four pins together.
        tmpSignalPoint2 = New PointF(tmpSignalPoint1.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(1).Position.X * sngStructureConversionFactor, tmpSignalPoint1.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(1).Position.Y * sngStructureConversionFactor)

        ' Ground pin 1 later becomes the cursor for the next structure, so its Y offset sets the
        ' vertical pitch between structures.
        tmpGroundPoint1 = New PointF(tmpSignalPoint1.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(2).Position.X * sngStructureConversionFactor, tmpSignalPoint1.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(2).Position.Y * sngStructureConversionFactor)
        tmpGroundPoint2 = New PointF(tmpSignalPoint1.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(3).Position.X * sngStructureConversionFactor, tmpSignalPoint1.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(3).Position.Y * sngStructureConversionFactor)

        'NOW THAT THE SIGNAL AND GROUND PINS HAVE BEEN CALCULATED
        'GENERATE THE STRUCTURE TRACES AND LABELS FOR EVERY STRUCTURE LAYER

        'GATHER THE STRUCTURE GEOMETRIES TO USE BASED ON THE LAYER WE ARE ON
        Dim sngTraceWidth As Single

        'DRILL HOLE INFORMATION FOR VIAS
        Dim structHoleData As structHOLELAYER_DATA
        Dim intFirstLayerNum As Integer
        Dim sngUpperSurfaceTrace_Apex As Single


        ' Only W1 is used for the width, and both the test trace and the reference trace share it.
        sngTraceWidth = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1

        ' Holes span from the first to the last listed layer, so each via is drilled through the
        ' whole stackup.
        structHoleData = Get_DrillHole_StartEnd_Layer()

        ' Holes are added only while visiting this layer. Adding them in every layer pass would
        ' repeat each drill once per layer.
        intFirstLayerNum = _cEngineRef.StackupRef.LayersList(0).LayerNumber

        ' The apex is reset once per structure, not per layer. It stays 0 when no odd zigzag
        ' segment is drawn, so it then never moves the bottom extent.
        sngUpperSurfaceTrace_Apex = 0

        For intStackLayerIndex = 0 To CEngineRef.StackupRef.LayersList.Count - 1
            With CEngineRef.StackupRef.LayersList(intStackLayerIndex)
                Dim tmpCurrentLayerNumber As Integer = .LayerNumber

                ' On the structure's own signal layer, pads and traces carry the real
                ' Structure_ID.
                If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = tmpCurrentLayerNumber Then
                    tmpStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
                Else
                    ' On every other layer, pads carry a negative ID derived from the structure.
                    ' For example, Structure_ID 5 becomes -1005, so these pads stay tied to the
                    ' structure but never match its real ID.
                    tmpStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
                End If

                'ANTIPADS ARE ONLY GENERATED ON PLANE LAYERS
                If CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerNumber) Then
                    'ANTIPADS
                    CEngineRef.Add_AntiPad(tmpSignalPoint1, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, CEngineRef.STYLE_RIE_Signal_Pad_Size + CEngineRef.STYLE_RIE_Anti_Pad_Addition_Size, tmpCurrentLayerNumber)
                    ' Only the two signal pins get antipads, at pad size plus the addition. The
                    ' ground pins get none on planes, so their copper stays joined to the plane.
                    CEngineRef.Add_AntiPad(tmpSignalPoint2, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID + 1, CEngineRef.STYLE_RIE_Signal_Pad_Size + CEngineRef.STYLE_RIE_Anti_Pad_Addition_Size, tmpCurrentLayerNumber)
                End If

                'GENERATE THE FIRST GROUND AND SIGNAL PINS ON THE PROPER LAYER
                'SIGNAL PADS
                CEngineRef.AddPad_Signal(tmpStructureID, pintSignalID, tmpSignalPoint1, eSHAPE.ROUND, CEngineRef.STYLE_RIE_Signal_Pad_Size, tmpCurrentLayerNumber)
                CEngineRef.AddPad_Signal(tmpStructureID, pintSignalID + 1, tmpSignalPoint2, eSHAPE.ROUND, CEngineRef.STYLE_RIE_Signal_Pad_Size, tmpCurrentLayerNumber)

                'GROUND PADS
                tmpCouponPad_Ground1 = New CCouponPad_Ground(pintGroundID, tmpGroundPoint1, eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_RIE_Ground_Pad_Size, CEngineRef.STYLE_RIE_Ground_Pad_Size), tmpCurrentLayerNumber)

                ' Ground pads are square and signal pads are round, on every layer, so each via
                ' has a pad on every layer it passes through.
                CEngineRef.AddPad_Ground(tmpCouponPad_Ground1)

                tmpCouponPad_Ground2 = New CCouponPad_Ground(pintGroundID + 1, tmpGroundPoint2, eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_RIE_Ground_Pad_Size, CEngineRef.STYLE_RIE_Ground_Pad_Size), tmpCurrentLayerNumber)

                CEngineRef.AddPad_Ground(tmpCouponPad_Ground2)

                ' Four holes per structure: both signal and both ground pins share the same via
                ' size and layer span.
                If (tmpCurrentLayerNumber = intFirstLayerNum) Then
                    'INCLUDE DRILL HOLES
                    CEngineRef.AddHole(tmpSignalPoint1, CEngineRef.STYLE_RIE_Via_Hole_Size, structHoleData.StartLayer, structHoleData.EndLayer, eHOLE_TYPE.NORMAL)
                    CEngineRef.AddHole(tmpSignalPoint2, CEngineRef.STYLE_RIE_Via_Hole_Size, structHoleData.StartLayer, structHoleData.EndLayer, eHOLE_TYPE.NORMAL)
                    CEngineRef.AddHole(tmpGroundPoint1, CEngineRef.STYLE_RIE_Via_Hole_Size, structHoleData.StartLayer, structHoleData.EndLayer, eHOLE_TYPE.NORMAL)
                    CEngineRef.AddHole(tmpGroundPoint2, CEngineRef.STYLE_RIE_Via_Hole_Size, structHoleData.StartLayer, structHoleData.EndLayer, eHOLE_TYPE.NORMAL)
                End If

                'THIS POINT IS AT THE START OF THE SECOND ZIGZAG ROUTING SEGMENT
                tmpZigZagSegmentEndPoint = Get_First_ZigZag_TestTrace_SegmentEndPoint()
                'FIND OUT HOW MANY FULL SEGMENTS WILL FIT IN THE REMAINING AREA
                Dim structNumberOfZigZagSegments As Integer

                ' CInt rounds to the nearest integer, with halves going to the even number. For
                ' example, 1000/300 = 3.33 gives 3 segments, 1050/300 = 3.5 gives 4, and 750/300 =
                ' 2.5 gives 2. The drawn zigzag is therefore rarely exactly the test trace length.
                ' A segment length of 0 makes the quotient infinite, and CInt then throws
                ' OverflowException.
                structNumberOfZigZagSegments = CInt(_cEngineRef.STYLE_RIE_TestTraceLength / _cEngineRef.STYLE_RIE_ZigZag_Routing_Trace_Segment_Length)

                'THIS IS THE SIGNAL LAYER STRUCTURE
                If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = tmpCurrentLayerNumber Then
                    'GENERATE TRACES
                    '-------------------------------------------------------------
                    '-------------------------------------------------------------

                    'ROUTE ALL THE APPROPRIATE SECTIONS OF THE TEST TRACE
                    If CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerNumber) Then
                        ' Each segment starts where the previous one ended, so the zigzag is one
                        ' continuous track beginning at signal pin 2.
                        Dim tmpZigZagStartPoint = tmpSignalPoint2
                        For intSegmentCounter As Integer = 1 To structNumberOfZigZagSegments
                            ' X advances by the segment's horizontal step times the counter, so no
                            ' error builds up across segments. With a step of 86.6, segment ends
                            ' fall at +86.6, +173.2, +259.8.
                            tmpTestTraceEndPoint.X = tmpSignalPoint2.X + tmpZigZagSegmentEndPoint.X * intSegmentCounter
                            'EVEN SEGMENTS RETURN TO THE BASELINE, ODD SEGMENTS RISE TO THE APEX
                            If intSegmentCounter Mod 2 = 0 Then
                                tmpTestTraceEndPoint.Y = tmpSignalPoint2.Y
                            Else
                                ' Odd segments rise by the step's Y. For a 100-long segment at 30
                                ' degrees this is 50, so the points alternate between +50 and the
                                ' baseline.
                                tmpTestTraceEndPoint.Y = tmpSignalPoint2.Y + tmpZigZagSegmentEndPoint.Y
                                ' Only odd segments reach the apex, so a zigzag with zero segments
                                ' leaves the apex at 0.
                                sngUpperSurfaceTrace_Apex = tmpTestTraceEndPoint.Y
                            End If
                            CEngineRef.AddTrace(tmpStructureID, tmpZigZagStartPoint, tmpTestTraceEndPoint, sngTraceWidth, tmpCurrentLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                            tmpZigZagStartPoint = tmpTestTraceEndPoint
                            ' The largest X over every structure is kept, because one long
                            ' structure is enough to make the coupon too short.
                            If tmpTestTraceEndPoint.X >= _sngStructureRight_Extent Then
                                _sngStructureRight_Extent = tmpTestTraceEndPoint.X
                            End If
                        Next intSegmentCounter

                        'GENERATE THE REFERENCE TRACE
                        tmpZigZagStartPoint = tmpSignalPoint1
                        ' The zero-angle branch of this function reads
                        ' STYLE_RIE_ReferenceTraceLength directly rather than its argument. The
                        ' two agree only because the same value is passed here.
                        tmpReferenceTraceEndPoint = Get_ZigZag_AngledRefTraceEndPoint(_cEngineRef.STYLE_RIE_ReferenceTraceLength)

                        ' The reference trace runs left of signal pin 1, opposite the test trace.
                        ' Its Y is added, so an angled reference trace bends downward.
                        tmpReferenceTraceEndPoint.X = tmpSignalPoint1.X - tmpReferenceTraceEndPoint.X
                        tmpReferenceTraceEndPoint.Y = tmpSignalPoint1.Y + tmpReferenceTraceEndPoint.Y

                        'DRAW THE REFERENCE TRACE UP TO THE TOP OF THE Test Trace (down to the Y extent of tmpSignalPoint1 if no angle is present)
                        CEngineRef.AddTrace(tmpStructureID, tmpZigZagStartPoint, tmpReferenceTraceEndPoint, sngTraceWidth, tmpCurrentLayerNumber, eTRACETYPE.STRUCTURE_TRACK)


                        '-------------------------------------------------------------
                        '-------------------------------------------------------------
                    End If
                End If

                Dim tmpImpedanceString As String 'HOLDS THE LAYER AND IMPEDANCE LABEL

                'GENERATE THE IMPEDANCE TEXT
                If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = tmpCurrentLayerNumber Then
                    ' The label uses the structure's signal layer number. The text itself is
                    ' placed on the first or last stackup layer, not on that layer.
                    tmpImpedanceString = GenerateImpedanceString(pintStructureIndex, tmpCurrentLayerNumber)
                    If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
                        GenerateImpedanceGerberTextLines(tmpSignalPoint1, tmpSignalPoint2, tmpImpedanceString, tmpStructureID)
                    End If
                    If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
                        GenerateImpedanceGerberTextLines_Reversed(tmpSignalPoint1, tmpSignalPoint2, tmpImpedanceString, tmpStructureID)
                    End If
                End If
                '-------------------------------------------------------------------------------
            End With
        Next intStackLayerIndex

        'ADVANCE THE STARTING POINT OF THE NEXT STRUCTURE TO BE DRAWN BELOW THE PREVIOUS STRUCTURE.
        ppntFirstSignalPin.X = tmpGroundPoint1.X
        ' The next structure starts from ground pin 1, then adds the spacing and the footprint
        ' entry 0 offset.
        ppntFirstSignalPin.Y = tmpGroundPoint1.Y
        ' The bottom extent only grows here, so a structure drawn higher than an earlier one does
        ' not shrink it.
        If tmpGroundPoint1.Y > _sngLastStructureYExtent Then _sngLastStructureYExtent = tmpGroundPoint1.Y

        ' A zigzag peak below ground pin 1 pushes the extent down to the peak, so auto width
        ' includes the tallest tooth.
        If sngUpperSurfaceTrace_Apex > tmpGroundPoint1.Y Then
            _sngLastStructureYExtent = sngUpperSurfaceTrace_Apex

        End If
    End Sub

    ''' <summary>
    ''' Draws one structure with straight test and reference traces, optionally angled. Pads,
    ''' antipads and holes follow the same per-layer rules as the zigzag version. Impedance text is
    ''' added once per structure for each enabled surface.
    ''' </summary>
    Private Sub Generate_RIE_SingleEndedStructure_Saw_Pattern_Off(ByVal pintSignalID As Integer, ByVal pintGroundID As Integer, ByRef pintStructureIndex As Integer, ByRef ppntFirstSignalPin As PointF)
        '---------------------------------------------------------------------------------------------------------------------
        'This sub will generate a Single-Ended RIE Project Style Structure, Using Microstrip/Stripline Traces.
        'There can be possibly MULTIPLE pins that make up the Structure Depending on the Selected the number of Microstrip/Stripline Signal layers
        '---------------------------------------------------------------------------------------------------------------------
        'RIGHT ANGLE PATTERN

        Dim sngStructureConversionFactor As Single

        '---------------------------------------------------------------------------------------------------------------------
        'SINGLE ENDED
        'GENERATE THE SIGNAL PINS FOR THE STRUCTURE
        'SEE RELEVANT COMMENTS FOR EACH SECTION IN VBPROJ:CEngineClass_Style1.VB
        '---------------------------------------------------------------------------------------------------------------------
        Dim tmpCouponPad_Ground1 As CCouponPad_Ground
        Dim tmpCouponPad_Ground2 As CCouponPad_Ground

        Dim tmpSignalPoint1 As PointF
        Dim tmpSignalPoint2 As PointF
        Dim tmpGroundPoint1 As PointF
        Dim tmpGroundPoint2 As PointF

        Dim tmpReferenceTraceEndPoint As PointF
        Dim tmpReferenceTraceEndPointThruHole As PointF
        Dim tmpTestTraceEndPoint As PointF

        Dim intStackLayerIndex As Integer
        Dim tmpStructureID As Integer 'CAN BE POSITIVE OR NEGATIVE

        '------------------------------------------------------------------
        'CALCULATE THE CONVERSION FACTOR BASED ON WHAT IS CURRENTLY SET BY THE USER.
        'IT COULD BE EITHER INCHES OR MILS OR MM. => CONVERT EVERYTHING TO MILS
        sngStructureConversionFactor = _cEngineRef.GetCurrentUnitsConversionFactor()

        ' As in the zigzag version, the gap depends on whether a structure has already been
        ' drawn, not on the list index.
        If (pintSignalID > 1) Then
            ppntFirstSignalPin.Y = ppntFirstSignalPin.Y + CEngineRef.STYLE_RIE_SpaceBetweenStructures
        End If

        'CALCULATE THE FIRST SIGNAL AND GROUND PIN BASED ON THE FIRST PIN LOCATION FOOTPRINT
        ppntFirstSignalPin.X = ppntFirstSignalPin.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(0).Position.X * sngStructureConversionFactor
        ' The cursor is written back through ByRef, so it must be fully advanced before the pin
        ' points are derived from it.
        ppntFirstSignalPin.Y = ppntFirstSignalPin.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(0).Position.Y * sngStructureConversionFactor

        tmpSignalPoint1 = New PointF(ppntFirstSignalPin.X, ppntFirstSignalPin.Y)
        tmpSignalPoint2 = New PointF(tmpSignalPoint1.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(1).Position.X * sngStructureConversionFactor, tmpSignalPoint1.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(1).Position.Y * sngStructureConversionFactor)

        tmpGroundPoint1 = New PointF(tmpSignalPoint1.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(2).Position.X * sngStructureConversionFactor, tmpSignalPoint1.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(2).Position.Y * sngStructureConversionFactor)
        tmpGroundPoint2 = New PointF(tmpSignalPoint1.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(3).Position.X * sngStructureConversionFactor, tmpSignalPoint1.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(3).Position.Y * sngStructureConversionFactor)

        'NOW THAT THE SIGNAL AND GROUND PINS HAVE BEEN CALCULATED
        'GENERATE THE STRUCTURE TRACES AND LABELS FOR EVERY STRUCTURE LAYER

        'GATHER THE STRUCTURE GEOMETRIES TO USE BASED ON THE LAYER WE ARE ON
        Dim sngTraceWidth As Single

        'DRILL HOLE INFORMATION FOR VIAS
        Dim intFirstLayerNum As Integer
        Dim structHoleData As structHOLELAYER_DATA

        intFirstLayerNum = _cEngineRef.StackupRef.LayersList(0).LayerNumber

        sngTraceWidth = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1

        ' Every via gets the same through-stackup span, whatever the structure's own signal layer.
        structHoleData = Get_DrillHole_StartEnd_Layer()

        'UPDATE THE STRUCTURE GERBER_ENTRIES_POSITIVE COLLECTION WITH THE NEW PADS and TRACES
        For intStackLayerIndex = 0 To CEngineRef.StackupRef.LayersList.Count - 1
            With CEngineRef.StackupRef.LayersList(intStackLayerIndex)
                Dim tmpCurrentLayerNumber As Integer = .LayerNumber

                If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = tmpCurrentLayerNumber Then
                    tmpStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
                Else
                    tmpStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
                End If

                'ANTIPADS ARE ONLY GENERATED ON PLANE LAYERS
                If CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerNumber) Then
                    'ANTIPADS
                    CEngineRef.Add_AntiPad(tmpSignalPoint1, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, CEngineRef.STYLE_RIE_Signal_Pad_Size + CEngineRef.STYLE_RIE_Anti_Pad_Addition_Size, tmpCurrentLayerNumber)
                    CEngineRef.Add_AntiPad(tmpSignalPoint2, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID + 1, CEngineRef.STYLE_RIE_Signal_Pad_Size + CEngineRef.STYLE_RIE_Anti_Pad_Addition_Size, tmpCurrentLayerNumber)
                End If

                'GENERATE THE FIRST GROUND AND SIGNAL PINS ON THE PROPER LAYER
                'SIGNAL PADS
                CEngineRef.AddPad_Signal(tmpStructureID, pintSignalID, tmpSignalPoint1, eSHAPE.ROUND, CEngineRef.STYLE_RIE_Signal_Pad_Size, tmpCurrentLayerNumber)
                CEngineRef.AddPad_Signal(tmpStructureID, pintSignalID + 1, tmpSignalPoint2, eSHAPE.ROUND, CEngineRef.STYLE_RIE_Signal_Pad_Size, tmpCurrentLayerNumber)

                'GROUND PADS
                tmpCouponPad_Ground1 = New CCouponPad_Ground(pintGroundID, tmpGroundPoint1, eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_RIE_Ground_Pad_Size, CEngineRef.STYLE_RIE_Ground_Pad_Size), tmpCurrentLayerNumber)
                CEngineRef.AddPad_Ground(tmpCouponPad_Ground1)

                tmpCouponPad_Ground2 = New CCouponPad_Ground(pintGroundID + 1, tmpGroundPoint2, eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_RIE_Ground_Pad_Size, CEngineRef.STYLE_RIE_Ground_Pad_Size), tmpCurrentLayerNumber)

                CEngineRef.AddPad_Ground(tmpCouponPad_Ground2)

                ' Drill holes are added only on the first layer's pass, to avoid duplicates across
                ' layers.
                If (tmpCurrentLayerNumber = intFirstLayerNum) Then
                    'INCLUDE DRILL HOLES
                    CEngineRef.AddHole(tmpSignalPoint1, CEngineRef.STYLE_RIE_Via_Hole_Size, structHoleData.StartLayer, structHoleData.EndLayer, eHOLE_TYPE.NORMAL)
                    CEngineRef.AddHole(tmpSignalPoint2, CEngineRef.STYLE_RIE_Via_Hole_Size, structHoleData.StartLayer, structHoleData.EndLayer, eHOLE_TYPE.NORMAL)
                    CEngineRef.AddHole(tmpGroundPoint1, CEngineRef.STYLE_RIE_Via_Hole_Size, structHoleData.StartLayer, structHoleData.EndLayer, eHOLE_TYPE.NORMAL)
                    CEngineRef.AddHole(tmpGroundPoint2, CEngineRef.STYLE_RIE_Via_Hole_Size, structHoleData.StartLayer, structHoleData.EndLayer, eHOLE_TYPE.NORMAL)
                End If

                '=======================================================================================================================================
                '=======================================================================================================================================
                'THIS IS THE SIGNAL LAYER STRUCTURE
                If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = tmpCurrentLayerNumber Then
                    'GENERATE TRACES
                    '-------------------------------------------------------------
                    '-------------------------------------------------------------
                    If CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(CEngineRef.StackupRef.LayersList(intStackLayerIndex).LayerNumber) Then

                        'FIRST DRAW THE REFERENCE TRACE
                        'THE REFERENCE TRACE
                        If CEngineRef.STYLE_RIE_TraceAngle_Degrees > 0.0! Then
                            ' Get_AngledRefTraceEndPoint returns the X and Y legs of the angled
                            ' trace, and they are applied relative to the pins below.
                            tmpReferenceTraceEndPoint = Get_AngledRefTraceEndPoint(CEngineRef.STYLE_RIE_ReferenceTraceLength)
                            ' Here the Y leg is subtracted from signal pin 1's Y, so the angled
                            ' reference trace rises toward Y = 0. The zigzag version instead adds
                            ' it.
                            tmpReferenceTraceEndPointThruHole = New PointF(tmpSignalPoint1.X - tmpReferenceTraceEndPoint.X, tmpSignalPoint1.Y - tmpReferenceTraceEndPoint.Y)

                            'IF AN ANGLED CUTBACK CAUSES THE REF TRACE TO GO OUTSIDE THE BOUNDARY SET FLAG
                            If (tmpReferenceTraceEndPointThruHole).Y <= 0 Then
                                ' Y at or below 0 lies past the coupon's top edge. For example, a
                                ' pin at Y 40 with a leg of 50 ends at -10 and sets the flag. The
                                ' trace is still drawn.
                                _blnReferenceTraceOutOfCouponBoundary = True
                            End If
                        Else
                            ' With no angle, the reference trace runs straight left by the full
                            ' reference length at pin 1's height.
                            tmpReferenceTraceEndPointThruHole = New PointF(tmpSignalPoint1.X - CEngineRef.STYLE_RIE_ReferenceTraceLength, tmpSignalPoint1.Y)
                        End If
                        CEngineRef.AddTrace(tmpStructureID, tmpSignalPoint1, tmpReferenceTraceEndPointThruHole, sngTraceWidth, tmpCurrentLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                        If CEngineRef.STYLE_RIE_TraceAngle_Degrees > 0.0! Then
                            tmpTestTraceEndPoint = Get_AngledTestTraceEndPoint(CEngineRef.STYLE_RIE_TestTraceLength)
                            ' The angled test trace goes right and down from signal pin 2 by the
                            ' two triangle legs.
                            tmpTestTraceEndPoint = New PointF(tmpSignalPoint2.X + tmpTestTraceEndPoint.X, tmpSignalPoint2.Y + tmpTestTraceEndPoint.Y)
                        Else
                            ' With no angle, the test trace is horizontal, so only its X can
                            ' exceed the coupon length.
                            tmpTestTraceEndPoint = New PointF(tmpSignalPoint2.X + CEngineRef.STYLE_RIE_TestTraceLength, tmpSignalPoint2.Y)
                        End If

                        ' Only the test trace end feeds the right extent, and the reference trace
                        ' is not checked against the right edge.
                        If tmpTestTraceEndPoint.X >= _sngStructureRight_Extent Then
                            _sngStructureRight_Extent = tmpTestTraceEndPoint.X
                        End If
                        CEngineRef.AddTrace(tmpStructureID, tmpSignalPoint2, tmpTestTraceEndPoint, sngTraceWidth, tmpCurrentLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                    End If
                End If
                '=======================================================================================================================================
                '=======================================================================================================================================

                Dim tmpImpedanceString As String 'HOLDS THE LAYER AND IMPEDANCE LABEL

                'GENERATE THE IMPEDANCE TEXT
                If CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = tmpCurrentLayerNumber Then
                    ' This runs only on the structure's signal layer pass, so one impedance string
                    ' is added. It is labeled with that layer's number and placed on the first
                    ' layer.
                    tmpImpedanceString = GenerateImpedanceString(pintStructureIndex, tmpCurrentLayerNumber)
                    GenerateImpedanceGerberTextLines(tmpSignalPoint1, tmpSignalPoint2, tmpImpedanceString, tmpStructureID)
                End If

                If CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = tmpCurrentLayerNumber Then
                    ' The mirrored copy goes to the last layer, on the same single pass as the
                    ' upper copy.
                    tmpImpedanceString = GenerateImpedanceString(pintStructureIndex, tmpCurrentLayerNumber)
                    GenerateImpedanceGerberTextLines_Reversed(tmpSignalPoint1, tmpSignalPoint2, tmpImpedanceString, tmpStructureID)
                End If

                '-----------------------------------------------------------------------------------------------------------------------------------
            End With
        Next intStackLayerIndex

        'ADVANCE THE STARTING POINT OF THE NEXT STRUCTURE TO BE DRAWN BELOW THE PREVIOUS STRUCTURE.
        ppntFirstSignalPin.X = tmpGroundPoint1.X
        ' The cursor moves to ground pin 1 for the next structure, exactly as in the zigzag
        ' version.
        ppntFirstSignalPin.Y = tmpGroundPoint1.Y
        If tmpGroundPoint1.Y > _sngLastStructureYExtent Then _sngLastStructureYExtent = tmpGroundPoint1.Y
        ' tmpTestTraceEndPoint stays (0,0) when no trace was drawn on this structure, so this
        ' check then has no effect. An angled trace ending below ground pin 1 sets the extent to
        ' its end Y.
        If tmpTestTraceEndPoint.Y > tmpGroundPoint1.Y Then _sngLastStructureYExtent = tmpTestTraceEndPoint.Y

    End Sub

    ''' <summary>
    ''' Builds stroke text centered between the two signal pins and always places it on the first
    ''' stackup layer. The structure ID ties the string to its structure.
    ''' </summary>
    Public Sub GenerateImpedanceGerberTextLines(ByVal a_SigPin1 As PointF, ByVal a_SigPin2 As PointF, ByVal pstrText As String, ByVal pintStructID As Integer)
        Dim intStructureLayerNum As Integer
        Dim arShapeLines_Final As ArrayList
        Dim arShapeLines_Temp As ArrayList

        Dim sngCharWidth As Single
        Dim tmpFontLine As CGerberCharFontLine

        Dim tmpCenterPos As PointF

        Dim tmpGerberString As CCouponGerberString
        Dim intNextStringID As Integer

        Dim tmpCharArray() As Char
        Dim tmpStr As String
        Dim i As Integer

        Dim sngFontScale As Single

        Dim sngLine_X1 As Single
        Dim sngLine_Y1 As Single
        Dim sngLine_X2 As Single
        Dim sngLine_Y2 As Single

        Dim sngLine_X1_Repos As Single
        Dim sngLine_Y1_Repos As Single
        Dim sngLine_X2_Repos As Single
        Dim sngLine_Y2_Repos As Single

        'CALCULATE IMPEDANCE TEXT START POINT
        '==========================================================
        'DIRECTION OF GENERATION IS DOWN
        'FILE GENERATION IS BOTTOM CENTER REL. CURRENT ROUTED FIRST STRUCTURE
        Dim drwMode As eTEXT_DRAW_MODE

        ' The layer is fixed to the first stackup layer, independent of the layer the label text
        ' names.
        intStructureLayerNum = _cEngineRef.StackupRef.LayersList(0).LayerNumber

        arShapeLines_Final = New ArrayList
        arShapeLines_Temp = New ArrayList
        'DEFINE THE SCALING FACTOR AND MAKE SURE THAT THE LINE STROKE
        '< 1 => 1000% of original size
        sngFontScale = CEngineRef.STYLE1_ImpedanceTextSize / 25

        ' Glyph coordinates are multiplied by text size / 25. For example, a size of 50 gives a
        ' scale of 2, so a glyph point at X 10 lands at 20.
        tmpCharArray = pstrText.ToCharArray
        '=================================================================
        'DETERMINE CHARACTER SPACING BASED ON THE STRING TEXT
        ' ********************************************************************************************************************
        ' ********************************************************************************************************************
        Dim sizStringSize = CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, CEngineRef.STYLE1_ImpedanceTextSize, CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing)
        sngCharWidth = 0
        ' The start X is the midpoint between the pins minus half the string width. For example,
        ' pins at X 100 and 300 with an 80-wide string start at 160.
        tmpCenterPos = New PointF(a_SigPin1.X + (a_SigPin2.X - a_SigPin1.X) / 2, a_SigPin1.Y)
        tmpCenterPos.X = tmpCenterPos.X - sizStringSize.Width / 2
        ' The ID is taken before this string is added. It stays unique only if nothing else adds a
        ' string before AddGerberString_And_Lines.
        intNextStringID = CEngineRef.GerberStringList.Count + 1
        For i = 0 To tmpCharArray.Length - 1
            '===========================================================================
            tmpStr = tmpCharArray(i)
            arShapeLines_Temp.Clear()
            arShapeLines_Temp = CEngineRef.CouponFont.Generate_Lines_For_Character(tmpStr)
            'DETERMINE CHARACTER SPACING
            sngCharWidth = (CEngineRef.STYLE1_ImpedanceTextSize + CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing) * i

            ' Characters are fixed-pitch: character i is shifted by (size + extra spacing) × i,
            ' whatever the glyph's own width. For example, a size of 50 with spacing 10 puts the
            ' fourth character 180 to the right.
            For Each tmpFontLine In arShapeLines_Temp

                sngLine_X1 = tmpFontLine.StartPoint.X * sngFontScale
                sngLine_Y1 = tmpFontLine.StartPoint.Y * sngFontScale
                sngLine_X2 = tmpFontLine.EndPoint.X * sngFontScale
                sngLine_Y2 = tmpFontLine.EndPoint.Y * sngFontScale

                'RE-CREATE THE NEW LINES AFTER STRETCHING THE SHAPE
                tmpFontLine.StartPoint = New PointF(sngLine_X1, sngLine_Y1)
                tmpFontLine.EndPoint = New PointF(sngLine_X2, sngLine_Y2)
                '==========================================================================
                'STARTING POSITION
                'RE-POSITION THE SHAPE IN THE STARTING POSITION AND INCLUDE THE NEW
                'CHARACTER WIDTH INDEXING FOR THE NEXT CHARACTER
                '==========================================================================
                sngLine_X1_Repos = tmpFontLine.StartPoint.X + tmpCenterPos.X + sngCharWidth
                ' Subtracting half the string height centers the text vertically on signal pin 1's
                ' Y.
                sngLine_Y1_Repos = tmpFontLine.StartPoint.Y + tmpCenterPos.Y - sizStringSize.Height / 2

                sngLine_X2_Repos = tmpFontLine.EndPoint.X + tmpCenterPos.X + sngCharWidth
                sngLine_Y2_Repos = tmpFontLine.EndPoint.Y + tmpCenterPos.Y - sizStringSize.Height / 2

                tmpFontLine.StartPoint = New PointF(sngLine_X1_Repos, sngLine_Y1_Repos)
                tmpFontLine.EndPoint = New PointF(sngLine_X2_Repos, sngLine_Y2_Repos)

                arShapeLines_Final.Add(tmpFontLine)
            Next tmpFontLine

        Next i

        '================================================================================================
        'SET THE POLARITY OF THE STRING
        'ALL STRINGS ARE POSITIVE
        drwMode = eTEXT_DRAW_MODE.POSITIVE
        ' Text on plane layers is negative, so it is cleared out of the copper. Text on signal
        ' layers is positive copper. A layer that is neither stays positive.
        If _cEngineRef.IsSignalLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.NEGATIVE
        End If

        'INCLUDE THE STRUCTURE IMPEDANCE TEXT SHAPE  COLLECTION
        tmpGerberString = New CCouponGerberString(pstrText, intNextStringID, pintStructID, eTEXTTYPE.IMPEDANCE_TEXT, arShapeLines_Final, CEngineRef.UserCouponTextStrokeSize, intStructureLayerNum, drwMode)

        CEngineRef.AddGerberString_And_Lines(tmpGerberString)

    End Sub
    ''' <summary>
    ''' The mirrored version of the impedance text, placed on the last stackup layer. Reversing the
    ''' string and flipping each glyph about its own box lets the text read correctly from the back.
    ''' </summary>
    Public Sub GenerateImpedanceGerberTextLines_Reversed(ByVal a_SigPin1 As PointF, ByVal a_SigPin2 As PointF, ByVal pstrText As String, ByVal pintStructID As Integer)
        'THIS SUB WILL GENERATE A MIRRORED TEXT LAYOUT FOR ALL TEXT THAT NEEDS TO BE GENERATED ON LOWER LAYERS UNDER THE TOP SURFACE LAYER
        'THIS IS DONE SO THAT IT IS LEGIBLE WHEN VIEWING THE COUPON FROM THE BACK (I.E. WHEN IT IS FLIPPED)
        Dim intStructureLayerNum As Integer
        Dim arShapeLines_Final As ArrayList
        Dim arShapeLines_Temp As ArrayList

        Dim sngCharWidth As Single
        Dim tmpFontLine As CGerberCharFontLine

        Dim tmpCenterPos As PointF

        Dim tmpGerberString As CCouponGerberString
        Dim intNextStringID As Integer

        Dim tmpCharArray() As Char
        Dim tmpStr As String
        Dim i As Integer

        Dim sngFontScale As Single

        Dim sngLine_X1 As Single
        Dim sngLine_Y1 As Single
        Dim sngLine_X2 As Single
        Dim sngLine_Y2 As Single

        Dim sngLine_X1_Repos As Single
        Dim sngLine_Y1_Repos As Single
        Dim sngLine_X2_Repos As Single
        Dim sngLine_Y2_Repos As Single

        'CALCULATE IMPEDANCE TEXT START POINT
        '==========================================================
        'DIRECTION OF GENERATION IS DOWN
        'FILE GENERATION IS BOTTOM CENTER REL. CURRENT ROUTED FIRST STRUCTURE
        Dim drwMode As eTEXT_DRAW_MODE

        ' The layer is fixed to the last stackup layer.
        intStructureLayerNum = _cEngineRef.StackupRef.LastLayerNumber()

        'MIRROR THE STRING
        pstrText = CStringFunctions.Reverse(pstrText)
        '============================

        arShapeLines_Final = New ArrayList
        arShapeLines_Temp = New ArrayList
        'DEFINE THE SCALING FACTOR AND MAKE SURE THAT THE LINE STROKE
        '< 1 => 1000% of original size
        sngFontScale = CEngineRef.STYLE1_ImpedanceTextSize / 25

        ' The string has already been reversed, so character 0 here is the last character of the
        ' original label. This keeps the reading order correct once the board is flipped.
        tmpCharArray = pstrText.ToCharArray
        '=================================================================
        'DETERMINE CHARACTER SPACING BASED ON THE STRING TEXT
        ' ********************************************************************************************************************
        ' ********************************************************************************************************************
        Dim sizStringSize = CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, CEngineRef.STYLE1_ImpedanceTextSize, CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing)
        sngCharWidth = 0
        tmpCenterPos = New PointF(a_SigPin1.X + (a_SigPin2.X - a_SigPin1.X) / 2, a_SigPin1.Y)
        tmpCenterPos.X = tmpCenterPos.X - sizStringSize.Width / 2
        intNextStringID = CEngineRef.GerberStringList.Count + 1
        For i = 0 To tmpCharArray.Length - 1
            '===========================================================================
            tmpStr = tmpCharArray(i)
            arShapeLines_Temp.Clear()
            arShapeLines_Temp = CEngineRef.CouponFont.Generate_Lines_For_Character(tmpStr)
            'DETERMINE CHARACTER SPACING
            sngCharWidth = (CEngineRef.STYLE1_ImpedanceTextSize + CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing) * i

            For Each tmpFontLine In arShapeLines_Temp

                'MIRROR EACH CHARACTER
                tmpFontLine.StartPoint = New Point(-tmpFontLine.StartPoint.X + 24, tmpFontLine.StartPoint.Y)
                ' Each glyph X is flipped to 24 - X before scaling, so X 4 becomes 20. Point holds
                ' integers, so the flipped coordinates are rounded before the scale is applied.
                tmpFontLine.EndPoint = New Point(-tmpFontLine.EndPoint.X + 24, tmpFontLine.EndPoint.Y)

                sngLine_X1 = tmpFontLine.StartPoint.X * sngFontScale
                sngLine_Y1 = tmpFontLine.StartPoint.Y * sngFontScale
                sngLine_X2 = tmpFontLine.EndPoint.X * sngFontScale
                sngLine_Y2 = tmpFontLine.EndPoint.Y * sngFontScale

                'RE-CREATE THE NEW LINES AFTER STRETCHING THE SHAPE
                tmpFontLine.StartPoint = New PointF(sngLine_X1, sngLine_Y1)
                tmpFontLine.EndPoint = New PointF(sngLine_X2, sngLine_Y2)
                '==========================================================================
                'STARTING POSITION
                'RE-POSITION THE SHAPE IN THE STARTING POSITION AND INCLUDE THE NEW
                'CHARACTER WIDTH INDEXING FOR THE NEXT CHARACTER
                '==========================================================================
                sngLine_X1_Repos = tmpFontLine.StartPoint.X + tmpCenterPos.X + sngCharWidth
                sngLine_Y1_Repos = tmpFontLine.StartPoint.Y + tmpCenterPos.Y - sizStringSize.Height / 2

                sngLine_X2_Repos = tmpFontLine.EndPoint.X + tmpCenterPos.X + sngCharWidth
                sngLine_Y2_Repos = tmpFontLine.EndPoint.Y + tmpCenterPos.Y - sizStringSize.Height / 2

                tmpFontLine.StartPoint = New PointF(sngLine_X1_Repos, sngLine_Y1_Repos)
                tmpFontLine.EndPoint = New PointF(sngLine_X2_Repos, sngLine_Y2_Repos)

                arShapeLines_Final.Add(tmpFontLine)
            Next tmpFontLine

        Next i

        '================================================================================================
        'SET THE POLARITY OF THE STRING
        'ALL STRINGS ARE POSITIVE
        drwMode = eTEXT_DRAW_MODE.POSITIVE
        If _cEngineRef.IsSignalLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.NEGATIVE
        End If

        'INCLUDE THE STRUCTURE IMPEDANCE TEXT SHAPE  COLLECTION
        tmpGerberString = New CCouponGerberString(pstrText, intNextStringID, pintStructID, eTEXTTYPE.IMPEDANCE_TEXT, arShapeLines_Final, CEngineRef.UserCouponTextStrokeSize, intStructureLayerNum, drwMode)

        CEngineRef.AddGerberString_And_Lines(tmpGerberString)

    End Sub
    ''' <summary>
    ''' Builds a label such as "L3:50Ω" for layer 3 with a target of 50. All branches append the
    ''' same format, so the thresholds do not change the output.
    ''' </summary>
    Private Function GenerateImpedanceString(ByRef intStructureIndex As Integer, ByVal intStructLayerNum As Integer) As String
        Dim sngTargetImpedance As Single
        Dim tmpBuilder As Text.StringBuilder

        sngTargetImpedance = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetImpedance
        tmpBuilder = New Text.StringBuilder(String.Empty)
        'THE LOWER LAYER WILL PRINT A MIRRORED IMPEDANCE LABEL...THUS PRINTING A MIRRORED "L8"   
        tmpBuilder.Append("L")
        If intStructLayerNum < 10 Then
            tmpBuilder.Append(CStr(intStructLayerNum) + ":")
        ElseIf intStructLayerNum >= 10 Then
            tmpBuilder.Append(CStr(intStructLayerNum) + ":")
        End If

        ' ToString uses the current culture, so 50.5 prints as "50,5" where the comma is the
        ' decimal separator. A value of exactly 10 or 100 falls into the later branches with the
        ' same result.
        If sngTargetImpedance < 10 Then
            tmpBuilder.Append(sngTargetImpedance.ToString + "Ω")
        ElseIf sngTargetImpedance >= 10 AndAlso sngTargetImpedance < 100 Then
            tmpBuilder.Append(sngTargetImpedance.ToString + "Ω")
        ElseIf sngTargetImpedance >= 100 Then
            tmpBuilder.Append(sngTargetImpedance.ToString + "Ω")
        End If

        GenerateImpedanceString = tmpBuilder.ToString

    End Function

    ''' <summary>
    ''' Adds one REFERENCE and one MEASUREMENT label on the first stackup layer, positioned from the
    ''' first structure's probe pins only. The labels therefore stay at the top, whatever the number
    ''' of structures.
    ''' </summary>
    Private Sub Generate_Coupon_TextLabels()
        'THIS SUB GENERATES TEXT LABELS THAT INDICATE DIFFERENT PARTS OF THE COUPON STRUCTURE LAYOUT
        Dim arShapeLines_Final As ArrayList
        Dim arShapeLines_Final_Measurement As ArrayList
        Dim arShapeLines_Temp As ArrayList

        Dim sngCharWidth As Single
        Dim tmpFontLine As CGerberCharFontLine

        Dim sizFinalStringSize_REFERENCE As SizeF
        Dim sizFinalStringSize_MEASUREMENT As SizeF

        Dim tmpGerberString As CCouponGerberString
        Dim intNextStringID As Integer

        Dim tmpCharArray() As Char
        Dim tmpStr As String
        Dim i As Integer

        Const C_REFERENCE As String = "REFERENCE"
        Const C_MEASUREMENT As String = "MEASUREMENT"

        'OTHER STRUCTURE LABELS WILL BE ADDED IN FUTURE
        Dim sngFontScale As Single

        Dim sngLine_X1 As Single
        Dim sngLine_Y1 As Single
        Dim sngLine_X2 As Single
        Dim sngLine_Y2 As Single

        Dim sngLine_X1_Repos As Single
        Dim sngLine_Y1_Repos As Single
        Dim sngLine_X2_Repos As Single
        Dim sngLine_Y2_Repos As Single

        '========================================
        'START STRUCTURE TEXT OFFSET

        '========================================
        Dim drwMode As eTEXT_DRAW_MODE
        Dim intStructureLayerNum As Integer
        'BEGIN CODE

        'RIE COMMENTS
        '===========================================================================
        'While all other styles use a moving structure, this style has only ONE
        'standard single-ended structure that will repeat. This is more geared
        'towards RIE type of structures.

        'CREATE TOP TEXT LABELS
        sizFinalStringSize_REFERENCE = CEngineRef.CouponFont.Get_Gerber_String_Size(C_REFERENCE, CEngineRef.UserCouponTextSize, CEngineRef.UserCouponTextAdditionalCharacterSpacing)
        ' The MEASUREMENT size is computed, but both labels take their vertical placement from the
        ' REFERENCE height.
        sizFinalStringSize_MEASUREMENT = CEngineRef.CouponFont.Get_Gerber_String_Size(C_MEASUREMENT, CEngineRef.UserCouponTextSize, CEngineRef.UserCouponTextAdditionalCharacterSpacing)

        '=================================================================================
        intStructureLayerNum = _cEngineRef.StackupRef.FirstLayerNumber()
        'GENERATE THE UPPER AND LOWER REF AND MEAS TEXT BASED ON THE FIRST PROBE LOCATION
        'AND ON THE FIRST STRUCTURE OFFSET
        Dim tmpFirstReferenceProbePoint As PointF
        Dim tmpFirstMeasurementProbePoint As PointF

        ' The probe points are rebuilt from the first structure offset and footprint entries 0 and
        ' 1. This matches where the first drawn structure's pins land.
        tmpFirstReferenceProbePoint = New PointF(CEngineRef.STYLE_RIE_FirstStructureOffset.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(0).Position.X * _cEngineRef.GetCurrentUnitsConversionFactor, CEngineRef.STYLE_RIE_FirstStructureOffset.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(0).Position.Y * _cEngineRef.GetCurrentUnitsConversionFactor)
        tmpFirstMeasurementProbePoint = New PointF(CEngineRef.STYLE_RIE_FirstStructureOffset.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(1).Position.X * _cEngineRef.GetCurrentUnitsConversionFactor, CEngineRef.STYLE_RIE_FirstStructureOffset.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(1).Position.Y * _cEngineRef.GetCurrentUnitsConversionFactor)

        Dim tmpPoint_Ref As PointF
        Dim tmpPoint_Measure As PointF

        ' The label Y equals the string height, and the half-height subtracted later leaves the
        ' glyph origin at half the height. For example, a height of 60 places the glyphs at Y +
        ' 30.
        tmpPoint_Ref = New PointF(tmpFirstReferenceProbePoint.X, sizFinalStringSize_REFERENCE.Height)
        tmpPoint_Measure = New PointF(tmpFirstMeasurementProbePoint.X, sizFinalStringSize_REFERENCE.Height)
        ' REFERENCE is right-aligned so that it ends at the reference pin's X. MEASUREMENT starts
        ' at the measurement pin's X.
        tmpPoint_Ref.X = tmpPoint_Ref.X - sizFinalStringSize_REFERENCE.Width
        '================================================================================

        arShapeLines_Final = New ArrayList
        arShapeLines_Final_Measurement = New ArrayList
        arShapeLines_Temp = New ArrayList

        'DEFINE THE SCALING FACTOR AND MAKE SURE THAT THE LINE STROKE
        '< 1 => 1000% of original size
        sngFontScale = CEngineRef.UserCouponTextSize / 25

        '=====================================================
        'GENERATE THE REQUIRED LINES foR THE TEXT SHAPE BASED ON THE CHARACTER
        tmpCharArray = C_REFERENCE.ToCharArray

        sngCharWidth = 0
        ' Each label gets its own next ID, read just before that label is added.
        intNextStringID = CEngineRef.GerberStringList.Count + 1

        For i = 0 To tmpCharArray.Length - 1
            '==========================================================================
            tmpStr = tmpCharArray(i)
            arShapeLines_Temp.Clear()
            arShapeLines_Temp = CEngineRef.CouponFont.Generate_Lines_For_Character(tmpStr)

            'DETERMINE CHARACTER SPACING
            sngCharWidth = (CEngineRef.UserCouponTextSize + CEngineRef.UserCouponTextAdditionalCharacterSpacing) * i

            For Each tmpFontLine In arShapeLines_Temp

                sngLine_X1 = tmpFontLine.StartPoint.X * sngFontScale
                sngLine_Y1 = tmpFontLine.StartPoint.Y * sngFontScale
                sngLine_X2 = tmpFontLine.EndPoint.X * sngFontScale
                sngLine_Y2 = tmpFontLine.EndPoint.Y * sngFontScale

                'RE-CREATE THE NEW LINES AFTER STRETCHING THE SHAPE
                tmpFontLine.StartPoint = New PointF(sngLine_X1, sngLine_Y1)
                tmpFontLine.EndPoint = New PointF(sngLine_X2, sngLine_Y2)
                '==========================================================================
                'STARTING POSITION
                'RE-POSITION THE SHAPE IN THE STARTING POSITION AND INCLUDE THE NEW
                'CHARACTER WIDTH INDEXING FOR THE NEXT CHARACTER
                '==========================================================================
                sngLine_X1_Repos = tmpFontLine.StartPoint.X + tmpPoint_Ref.X + sngCharWidth
                ' The vertical offset uses the REFERENCE height for both labels, so the two sit on
                ' the same line.
                sngLine_Y1_Repos = tmpFontLine.StartPoint.Y + tmpPoint_Ref.Y - (sizFinalStringSize_REFERENCE.Height / 2)

                sngLine_X2_Repos = tmpFontLine.EndPoint.X + tmpPoint_Ref.X + sngCharWidth
                sngLine_Y2_Repos = tmpFontLine.EndPoint.Y + tmpPoint_Ref.Y - (sizFinalStringSize_REFERENCE.Height / 2)

                tmpFontLine.StartPoint = New PointF(sngLine_X1_Repos, sngLine_Y1_Repos)
                tmpFontLine.EndPoint = New PointF(sngLine_X2_Repos, sngLine_Y2_Repos)

                arShapeLines_Final.Add(tmpFontLine)
            Next tmpFontLine

        Next i

        '================================================================================================
        'SET THE POLARITY OF THE STRING
        'ALL STRINGS ARE POSITIVE
        drwMode = eTEXT_DRAW_MODE.POSITIVE
        If _cEngineRef.IsSignalLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.NEGATIVE
        End If

        'INCLUDE THE SHAPE GEOMETRY LIST IN TEXTSHAPE COLLECTION
        tmpGerberString = New CCouponGerberString(C_REFERENCE, intNextStringID, 0, eTEXTTYPE.RIE_LABEL_TEXT, arShapeLines_Final, CEngineRef.UserCouponTextStrokeSize, intStructureLayerNum, drwMode)

        ' The REFERENCE string must be added before the MEASUREMENT ID is read, or the two labels
        ' would share an ID.
        CEngineRef.AddGerberString_And_Lines(tmpGerberString)

        '=================================================================================================
        'GENERATE TEXT FOR THE MEASUREMENT RETURN TRACE
        arShapeLines_Final_Measurement.Clear()
        arShapeLines_Temp.Clear()
        '=================================================================================
        tmpCharArray = C_MEASUREMENT.ToCharArray
        '=================================================================================
        'DETERMINE CHARACTER SPACING BASED ON THE STRING TEXT

        'CALCULATE THE SCALING FACTOR AND MAKE SURE THAT THE LINE STROKE
        '< 1 => 1000% of original size
        sngFontScale = CEngineRef.UserCouponTextSize / 25

        sngCharWidth = 0
        ' Read after REFERENCE was added, so MEASUREMENT gets the next ID.
        intNextStringID = CEngineRef.GerberStringList.Count + 1

        For i = 0 To tmpCharArray.Length - 1
            '===================================================
            'CREATE SHAPE GEOMETRY FOR EACH CHARACTER

            '============================
            '===========================================================================
            tmpStr = tmpCharArray(i)
            arShapeLines_Temp.Clear()
            arShapeLines_Temp = CEngineRef.CouponFont.Generate_Lines_For_Character(tmpStr)
            'DETERMINE CHARACTER SPACING
            sngCharWidth = (CEngineRef.UserCouponTextSize + CEngineRef.UserCouponTextAdditionalCharacterSpacing) * i

            For Each tmpFontLine In arShapeLines_Temp

                sngLine_X1 = tmpFontLine.StartPoint.X * sngFontScale
                sngLine_Y1 = tmpFontLine.StartPoint.Y * sngFontScale
                sngLine_X2 = tmpFontLine.EndPoint.X * sngFontScale
                sngLine_Y2 = tmpFontLine.EndPoint.Y * sngFontScale

                'RE-CREATE THE NEW LINES AFTER STRETCHING THE SHAPE
                tmpFontLine.StartPoint = New PointF(sngLine_X1, sngLine_Y1)
                tmpFontLine.EndPoint = New PointF(sngLine_X2, sngLine_Y2)
                '==========================================================================
                'STARTING POSITION
                'RE-POSITION THE SHAPE IN THE STARTING POSITION AND INCLUDE THE NEW
                'CHARACTER WIDTH INDEXING FOR THE NEXT CHARACTER
                '==========================================================================
                sngLine_X1_Repos = tmpFontLine.StartPoint.X + tmpPoint_Measure.X + sngCharWidth
                ' Uses the same height as REFERENCE, keeping the two labels level.
                sngLine_Y1_Repos = tmpFontLine.StartPoint.Y + tmpPoint_Measure.Y - (sizFinalStringSize_REFERENCE.Height / 2)

                sngLine_X2_Repos = tmpFontLine.EndPoint.X + tmpPoint_Measure.X + sngCharWidth
                sngLine_Y2_Repos = tmpFontLine.EndPoint.Y + tmpPoint_Measure.Y - (sizFinalStringSize_REFERENCE.Height / 2)

                tmpFontLine.StartPoint = New PointF(sngLine_X1_Repos, sngLine_Y1_Repos)
                tmpFontLine.EndPoint = New PointF(sngLine_X2_Repos, sngLine_Y2_Repos)

                arShapeLines_Final_Measurement.Add(tmpFontLine)
            Next tmpFontLine

        Next i
        If _cEngineRef.IsSignalLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.NEGATIVE
        End If

        tmpGerberString = New CCouponGerberString(C_MEASUREMENT, intNextStringID, 0, eTEXTTYPE.RIE_LABEL_TEXT, arShapeLines_Final_Measurement, CEngineRef.UserCouponTextStrokeSize, intStructureLayerNum, drwMode)

        CEngineRef.AddGerberString_And_Lines(tmpGerberString)


    End Sub

    ''' <summary>
    ''' The mirrored labels for the last stackup layer. The strings are reversed and the
    ''' glyphs flipped, so the text reads correctly from the back. The positions match the upper
    ''' labels.
    ''' </summary>
    Private Sub Generate_Coupon_TextLabels_Reversed()
        'THIS SUB GENERATES MIRRORED TEXT LABELS THAT INDICATE DIFFERENT PARTS OF THE COUPON STRUCTURE LAYOUT
        'THE PURPOSE OF MIRRORING THE TEXT IS THAT IT MUST BE READABLE OTHER LAYERS LOWER THAN THE
        'UPPER SURFACE LAYER. THIS IS DONE SO THAT WHEN A LESS EXPERIENCED TECHNICIAN FLIPS THE COUPON
        'OVER, THE TEXT WILL STILL BE READABLE
        Dim arShapeLines_Final As ArrayList
        Dim arShapeLines_Final_Measurement As ArrayList
        Dim arShapeLines_Temp As ArrayList

        Dim sngCharWidth As Single
        Dim tmpFontLine As CGerberCharFontLine

        Dim sizFinalStringSize_REFERENCE As SizeF
        Dim sizFinalStringSize_MEASUREMENT As SizeF

        Dim tmpGerberString As CCouponGerberString
        Dim intNextStringID As Integer

        Dim tmpCharArray() As Char
        Dim tmpStr As String
        Dim i As Integer

        Dim C_REFERENCE As String
        Dim C_MEASUREMENT As String

        'OTHER STRUCTURE LABELS WILL BE ADDED IN FUTURE
        Dim sngFontScale As Single

        Dim sngLine_X1 As Single
        Dim sngLine_Y1 As Single
        Dim sngLine_X2 As Single
        Dim sngLine_Y2 As Single

        Dim sngLine_X1_Repos As Single
        Dim sngLine_Y1_Repos As Single
        Dim sngLine_X2_Repos As Single
        Dim sngLine_Y2_Repos As Single

        '========================================
        'START STRUCTURE TEXT OFFSET

        '========================================
        Dim drwMode As eTEXT_DRAW_MODE
        Dim intStructureLayerNum As Integer
        'BEGIN CODE

        'RIE COMMENTS
        '===========================================================================
        'While all other styles use a moving structure, this style has only ONE
        'standard single-ended structure that will repeat. This is more geared
        'towards RIE type of structures.

        'ASSIGN COUPON LABEL TEXT AND MIRROR THEM SO THEY ARE READABLE WHEN THE COUPON IS FLIPPED OVER
        C_REFERENCE = "REFERENCE"
        C_MEASUREMENT = "MEASUREMENT"

        'MIRROR THE CHARACTERS OF THE LABELS
        C_REFERENCE = CStringFunctions.Reverse(C_REFERENCE)
        ' Reversing first means the sizes and character order below are computed for the reversed
        ' text.
        C_MEASUREMENT = CStringFunctions.Reverse(C_MEASUREMENT)

        'CREATE TOP TEXT LABELS
        sizFinalStringSize_REFERENCE = CEngineRef.CouponFont.Get_Gerber_String_Size(C_REFERENCE, CEngineRef.UserCouponTextSize, CEngineRef.UserCouponTextAdditionalCharacterSpacing)
        sizFinalStringSize_MEASUREMENT = CEngineRef.CouponFont.Get_Gerber_String_Size(C_MEASUREMENT, CEngineRef.UserCouponTextSize, CEngineRef.UserCouponTextAdditionalCharacterSpacing)

        '=================================================================================
        intStructureLayerNum = _cEngineRef.StackupRef.LastLayerNumber()
        'GENERATE THE UPPER AND LOWER REF AND MEAS TEXT BASED ON THE FIRST PROBE LOCATION
        'AND ON THE FIRST STRUCTURE OFFSET
        Dim tmpFirstReferenceProbePoint As PointF
        Dim tmpFirstMeasurementProbePoint As PointF

        ' The same probe-based anchor as the upper labels, so the lower labels sit directly behind
        ' them.
        tmpFirstReferenceProbePoint = New PointF(CEngineRef.STYLE_RIE_FirstStructureOffset.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(0).Position.X * _cEngineRef.GetCurrentUnitsConversionFactor, CEngineRef.STYLE_RIE_FirstStructureOffset.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(0).Position.Y * _cEngineRef.GetCurrentUnitsConversionFactor)
        tmpFirstMeasurementProbePoint = New PointF(CEngineRef.STYLE_RIE_FirstStructureOffset.X + CEngineRef.Probe.ProbeFootPrintArray_RIE(1).Position.X * _cEngineRef.GetCurrentUnitsConversionFactor, CEngineRef.STYLE_RIE_FirstStructureOffset.Y + CEngineRef.Probe.ProbeFootPrintArray_RIE(1).Position.Y * _cEngineRef.GetCurrentUnitsConversionFactor)

        Dim tmpPoint_Ref As PointF
        Dim tmpPoint_Measure As PointF

        tmpPoint_Ref = New PointF(tmpFirstReferenceProbePoint.X, sizFinalStringSize_REFERENCE.Height)
        tmpPoint_Measure = New PointF(tmpFirstMeasurementProbePoint.X, sizFinalStringSize_REFERENCE.Height)
        ' The reversed REFERENCE still ends at the reference pin's X, because only the characters
        ' are reversed, not the alignment.
        tmpPoint_Ref.X = tmpPoint_Ref.X - sizFinalStringSize_REFERENCE.Width
        '================================================================================

        arShapeLines_Final = New ArrayList
        arShapeLines_Final_Measurement = New ArrayList
        arShapeLines_Temp = New ArrayList

        'DEFINE THE SCALING FACTOR AND MAKE SURE THAT THE LINE STROKE
        '< 1 => 1000% of original size
        sngFontScale = CEngineRef.UserCouponTextSize / 25

        '=====================================================
        'GENERATE THE REQUIRED LINES foR THE TEXT SHAPE BASED ON THE CHARACTER
        tmpCharArray = C_REFERENCE.ToCharArray
        sngCharWidth = 0
        intNextStringID = CEngineRef.GerberStringList.Count + 1

        For i = 0 To tmpCharArray.Length - 1
            '==========================================================================
            tmpStr = tmpCharArray(i)
            arShapeLines_Temp.Clear()
            arShapeLines_Temp = CEngineRef.CouponFont.Generate_Lines_For_Character(tmpStr)

            'DETERMINE CHARACTER SPACING
            sngCharWidth = (CEngineRef.UserCouponTextSize + CEngineRef.UserCouponTextAdditionalCharacterSpacing) * i

            For Each tmpFontLine In arShapeLines_Temp

                'MIRROR EACH CHARACTER
                tmpFontLine.StartPoint = New Point(-tmpFontLine.StartPoint.X + 24, tmpFontLine.StartPoint.Y)
                ' The flip maps X to 24 - X, rounded to an integer by Point, before scaling. The
                ' MEASUREMENT glyphs are flipped the same way.
                tmpFontLine.EndPoint = New Point(-tmpFontLine.EndPoint.X + 24, tmpFontLine.EndPoint.Y)

                sngLine_X1 = tmpFontLine.StartPoint.X * sngFontScale
                sngLine_Y1 = tmpFontLine.StartPoint.Y * sngFontScale
                sngLine_X2 = tmpFontLine.EndPoint.X * sngFontScale
                sngLine_Y2 = tmpFontLine.EndPoint.Y * sngFontScale

                'RE-CREATE THE NEW LINES AFTER STRETCHING THE SHAPE
                tmpFontLine.StartPoint = New PointF(sngLine_X1, sngLine_Y1)
                tmpFontLine.EndPoint = New PointF(sngLine_X2, sngLine_Y2)
                '==========================================================================
                'STARTING POSITION
                'RE-POSITION THE SHAPE IN THE STARTING POSITION AND INCLUDE THE NEW
                'CHARACTER WIDTH INDEXING FOR THE NEXT CHARACTER
                '==========================================================================
                sngLine_X1_Repos = tmpFontLine.StartPoint.X + tmpPoint_Ref.X + sngCharWidth
                sngLine_Y1_Repos = tmpFontLine.StartPoint.Y + tmpPoint_Ref.Y - (sizFinalStringSize_REFERENCE.Height / 2)

                sngLine_X2_Repos = tmpFontLine.EndPoint.X + tmpPoint_Ref.X + sngCharWidth
                sngLine_Y2_Repos = tmpFontLine.EndPoint.Y + tmpPoint_Ref.Y - (sizFinalStringSize_REFERENCE.Height / 2)

                tmpFontLine.StartPoint = New PointF(sngLine_X1_Repos, sngLine_Y1_Repos)
                tmpFontLine.EndPoint = New PointF(sngLine_X2_Repos, sngLine_Y2_Repos)

                arShapeLines_Final.Add(tmpFontLine)
            Next tmpFontLine

        Next i

        '================================================================================================
        'SET THE POLARITY OF THE STRING
        'ALL STRINGS ARE POSITIVE
        drwMode = eTEXT_DRAW_MODE.POSITIVE
        If _cEngineRef.IsSignalLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.NEGATIVE
        End If

        'INCLUDE THE SHAPE GEOMETRY LIST IN TEXTSHAPE COLLECTION
        tmpGerberString = New CCouponGerberString(C_REFERENCE, intNextStringID, 0, eTEXTTYPE.RIE_LABEL_TEXT, arShapeLines_Final, CEngineRef.UserCouponTextStrokeSize, intStructureLayerNum, drwMode)

        CEngineRef.AddGerberString_And_Lines(tmpGerberString)

        '=================================================================================================
        'GENERATE TEXT FOR THE MEASUREMENT RETURN TRACE
        arShapeLines_Final_Measurement.Clear()
        arShapeLines_Temp.Clear()

        '============================================================================
        tmpCharArray = C_MEASUREMENT.ToCharArray
        '============================================================================
        'DETERMINE CHARACTER SPACING BASED ON THE STRING TEXT

        'CALCULATE THE SCALING FACTOR AND MAKE SURE THAT THE LINE STROKE
        '< 1 => 1000% of original size
        sngFontScale = CEngineRef.UserCouponTextSize / 25

        sngCharWidth = 0
        intNextStringID = CEngineRef.GerberStringList.Count + 1

        For i = 0 To tmpCharArray.Length - 1
            '===================================================
            'CREATE SHAPE GEOMETRY FOR EACH CHARACTER

            '============================
            '===========================================================================
            tmpStr = tmpCharArray(i)
            arShapeLines_Temp.Clear()
            arShapeLines_Temp = CEngineRef.CouponFont.Generate_Lines_For_Character(tmpStr)
            'DETERMINE CHARACTER SPACING
            sngCharWidth = (CEngineRef.UserCouponTextSize + CEngineRef.UserCouponTextAdditionalCharacterSpacing) * i

            For Each tmpFontLine In arShapeLines_Temp

                'MIRROR EACH CHARACTER
                tmpFontLine.StartPoint = New Point(-tmpFontLine.StartPoint.X + 24, tmpFontLine.StartPoint.Y)
                tmpFontLine.EndPoint = New Point(-tmpFontLine.EndPoint.X + 24, tmpFontLine.EndPoint.Y)

                sngLine_X1 = tmpFontLine.StartPoint.X * sngFontScale
                sngLine_Y1 = tmpFontLine.StartPoint.Y * sngFontScale
                sngLine_X2 = tmpFontLine.EndPoint.X * sngFontScale
                sngLine_Y2 = tmpFontLine.EndPoint.Y * sngFontScale

                'RE-CREATE THE NEW LINES AFTER STRETCHING THE SHAPE
                tmpFontLine.StartPoint = New PointF(sngLine_X1, sngLine_Y1)
                tmpFontLine.EndPoint = New PointF(sngLine_X2, sngLine_Y2)
                '==========================================================================
                'STARTING POSITION
                'RE-POSITION THE SHAPE IN THE STARTING POSITION AND INCLUDE THE NEW
                'CHARACTER WIDTH INDEXING FOR THE NEXT CHARACTER
                '==========================================================================
                sngLine_X1_Repos = tmpFontLine.StartPoint.X + tmpPoint_Measure.X + sngCharWidth
                sngLine_Y1_Repos = tmpFontLine.StartPoint.Y + tmpPoint_Measure.Y - (sizFinalStringSize_REFERENCE.Height / 2)

                sngLine_X2_Repos = tmpFontLine.EndPoint.X + tmpPoint_Measure.X + sngCharWidth
                sngLine_Y2_Repos = tmpFontLine.EndPoint.Y + tmpPoint_Measure.Y - (sizFinalStringSize_REFERENCE.Height / 2)

                tmpFontLine.StartPoint = New PointF(sngLine_X1_Repos, sngLine_Y1_Repos)
                tmpFontLine.EndPoint = New PointF(sngLine_X2_Repos, sngLine_Y2_Repos)

                arShapeLines_Final_Measurement.Add(tmpFontLine)
            Next tmpFontLine

        Next i
        If _cEngineRef.IsSignalLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(intStructureLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intStructureLayerNum) Then
            drwMode = eTEXT_DRAW_MODE.NEGATIVE
        End If

        tmpGerberString = New CCouponGerberString(C_MEASUREMENT, intNextStringID, 0, eTEXTTYPE.RIE_LABEL_TEXT, arShapeLines_Final_Measurement, CEngineRef.UserCouponTextStrokeSize, intStructureLayerNum, drwMode)

        CEngineRef.AddGerberString_And_Lines(tmpGerberString)

    End Sub

    ''' <summary>
    ''' Returns the X and Y legs of an angled reference trace. Callers subtract X and add Y relative
    ''' to signal pin 1.
    ''' </summary>
    Private Function Get_ZigZag_AngledRefTraceEndPoint(ByVal sngRefTraceLength As Single) As PointF
        'Given the reference trace endpoint X extent from the top of the triangle, calculate
        'the X and Y extent from Point A (first pt of ref trace) of the triangle.

        If CEngineRef.STYLE_RIE_TraceAngle_Degrees > 0.0! Then
            Dim sngAngleA_Deg As Single
            Dim sngSideC_Hyp As Single

            sngAngleA_Deg = CEngineRef.STYLE_RIE_TraceAngle_Degrees
            sngSideC_Hyp = sngRefTraceLength

            Dim tmpTri As New CTrig2

            tmpTri.Calc_Triangle_With_AngleA_HypSideC(sngAngleA_Deg, sngSideC_Hyp)

            ' X takes side B and Y takes side A of the triangle computed by CTrig2.
            Get_ZigZag_AngledRefTraceEndPoint = New PointF(tmpTri.Get_SideB, tmpTri.Get_SideA)

        Else
            'NO ANGLE. 90 PERPENDICULAR BEND
            Get_ZigZag_AngledRefTraceEndPoint = New PointF(CEngineRef.STYLE_RIE_ReferenceTraceLength, 0)

        End If
    End Function

    Private Function Get_AngledRefTraceEndPoint(ByVal sngTraceLength As Single) As PointF
        'Given the reference trace endpoint X extent from the top of the triangle, calculate
        'the X and Y extent from Point A (first pt of ref trace) of the triangle.

        If CEngineRef.STYLE_RIE_TraceAngle_Degrees > 0.0! Then
            Dim sngAngleA_Deg As Single
            Dim sngSideC_Hyp As Single

            sngAngleA_Deg = CEngineRef.STYLE_RIE_TraceAngle_Degrees
            sngSideC_Hyp = sngTraceLength

            Dim tmpTri As New CTrig2

            tmpTri.Calc_Triangle_With_AngleA_HypSideC(sngAngleA_Deg, sngSideC_Hyp)

            ' Same mapping as the zigzag version. The right-angle caller subtracts the Y leg
            ' instead of adding it.
            Get_AngledRefTraceEndPoint = New PointF(tmpTri.Get_SideB, tmpTri.Get_SideA)

        Else
            'NO ANGLE. 90 PERPENDICULAR BEND
            Get_AngledRefTraceEndPoint = New PointF(CEngineRef.STYLE_RIE_ReferenceTraceLength, 0)

        End If
    End Function

    ''' <summary>
    ''' Has no zero-angle branch, so it must only be called when the angle is above 0, as the single
    ''' caller does.
    ''' </summary>
    Private Function Get_AngledTestTraceEndPoint(ByVal sngTraceLength As Single) As PointF
        'Given the reference trace endpoint X extent from the top of the triangle, calculate
        'the X and Y extent from Point A (first pt of ref trace) of the triangle.
        Dim sngAngleA_Deg As Single
        Dim sngSideC_Hyp As Single

        sngAngleA_Deg = CEngineRef.STYLE_RIE_TraceAngle_Degrees
        sngSideC_Hyp = sngTraceLength
        Dim tmpTri As New CTrig2
        tmpTri.Calc_Triangle_With_AngleA_HypSideC(sngAngleA_Deg, sngSideC_Hyp)
        ' X is the horizontal run and Y the drop of the test trace, both added to signal pin 2.
        Get_AngledTestTraceEndPoint = New PointF(tmpTri.Get_SideB, tmpTri.Get_SideA)
    End Function

    ''' <summary>
    ''' Returns one zigzag segment's horizontal step and rise. The caller multiplies X by the
    ''' segment number and alternates Y.
    ''' </summary>
    Private Function Get_First_ZigZag_TestTrace_SegmentEndPoint() As PointF
        'Given the test trace endpoint X extent from the top of the triangle, calculate
        'the X and Y extent from Point A (first pt of test trace) of the triangle.

        If CEngineRef.STYLE_RIE_TraceAngle_Degrees > 0.0! Then
            Dim sngAngleA_Rad As Single
            Dim sngSideC_Hyp As Single
            Dim sngSideA As Single
            Dim sngSideB As Single
            ' The degrees are converted because Math.Sin and Math.Tan take radians.
            sngAngleA_Rad = CEngineRef.ToRadian(CEngineRef.STYLE_RIE_TraceAngle_Degrees)

            sngSideC_Hyp = CEngineRef.STYLE_RIE_ZigZag_Routing_Trace_Segment_Length
            ' This is the rise: for a length of 100 at 30 degrees, 100 × sin 30° = 50.
            sngSideA = CSng(sngSideC_Hyp * Math.Sin(sngAngleA_Rad))
            ' Dividing the rise by tan gives length × cos. For 100 at 30 degrees, 50 / 0.577 =
            ' 86.6. Near 90 degrees the step approaches 0 and the segments become vertical.
            sngSideB = CSng(sngSideA / Math.Tan(sngAngleA_Rad))

            ' With no angle, each segment is flat and a full segment length long, so the zigzag is
            ' a straight line.
            Get_First_ZigZag_TestTrace_SegmentEndPoint = New PointF(sngSideB, sngSideA)
        Else
            'NO ANGLE. 90 PERPENDICULAR BEND
            Get_First_ZigZag_TestTrace_SegmentEndPoint = New PointF(CEngineRef.STYLE_RIE_ZigZag_Routing_Trace_Segment_Length, 0)

        End If
    End Function

    ''' <summary>
    ''' Gives the drill span from the first to the last layer in stackup order. With a single layer,
    ''' start and end are the same layer.
    ''' </summary>
    Private Shadows Function Get_DrillHole_StartEnd_Layer() As structHOLELAYER_DATA
        Dim tmpFirstLayerNum As Integer

        tmpFirstLayerNum = _cEngineRef.StackupRef.LayersList(0).LayerNumber
        Get_DrillHole_StartEnd_Layer.StartLayer = tmpFirstLayerNum
        Get_DrillHole_StartEnd_Layer.EndLayer = tmpFirstLayerNum

        If CEngineRef.StackupRef.LayersList.Count > 0 Then
            Get_DrillHole_StartEnd_Layer.StartLayer = CEngineRef.StackupRef.LayersList(0).LayerNumber
            Get_DrillHole_StartEnd_Layer.EndLayer = CEngineRef.StackupRef.LayersList(CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber

        End If

    End Function

    ''' <summary>
    ''' Four edges, clockwise from the origin, enclose the full CouponSize. They must be drawn after
    ''' Generate_CouponSize has set it.
    ''' </summary>
    Private Sub Generate_Coupon_Outline()
        'GENERATE THE OUTLINE OF THE COUPON
        CEngineRef.AddCouponOutline(New PointF(0, 0), New PointF(CEngineRef.CouponSize.Width, 0))
        CEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, 0), New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height))
        CEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height), New PointF(0, CEngineRef.CouponSize.Height))
        CEngineRef.AddCouponOutline(New PointF(0, CEngineRef.CouponSize.Height), New PointF(0, 0))

    End Sub

    Public Function Get_AutoWidth_Size() As Single
        ' The bottom-most structure Y plus the top offset, so the bottom margin equals the top
        ' one. For example, an extent of 900 and an offset of 100 give 1000.
        Get_AutoWidth_Size = _sngLastStructureYExtent + CEngineRef.STYLE_RIE_FirstStructureOffset.Y
    End Function

    ''' <summary>
    ''' CouponSize is built as (length, width): length runs along X, the trace direction, and width
    ''' along Y, the stacking direction. Only the length is checked against the traces.
    ''' </summary>
    Private Sub Generate_CouponSize()
        'CALCULATE THE COUPON SIZE BASED ON THE NUMBER OF STRUCTURES THAT WERE GENERATED

        Dim sngAutoWidth As Single
        ' Must run after all structures have been drawn, because it reads the final bottom extent.
        sngAutoWidth = Get_AutoWidth_Size()

        'The Coupon's graphical extent should automatically adjust itself to show how TALL the structures are.
        'The height of the generated structures determines the autowidth value of the coupon.

        If Not CEngineRef.STYLE_RIE_Coupon_AutoWidth Then
            'NOT ON
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE_RIE_Coupon_Length, CEngineRef.STYLE_RIE_Coupon_Width)

            'IS THE GENERATED TRACK STRUCTURE AREA OUTSIDE THE COUPON AREA?
            If (_sngStructureRight_Extent > CEngineRef.STYLE_RIE_Coupon_Length) Then
                'SET FLAG TO INDICATE TO USER THAT COUPON IS TOO SHORT
                _blnCouponTooShort = True
                _blnTestTraceOutOfCouponBoundary = True

            Else
                '================================================================================================================
                '================================================================================================================
                'SET FLAG TO INDICATE TO USER THAT COUPON IS NOT TOO SHORT
                _blnCouponTooShort = False
                _blnTestTraceOutOfCouponBoundary = False

                '================================================================================================================
                '================================================================================================================

            End If
        ElseIf CEngineRef.STYLE_RIE_Coupon_AutoWidth Then
            'AUTOMATICALLY ADJUST THE WIDTH BASED ON THE HEIGHT OF THE GENERATED STRUCTURES.
            CEngineRef.STYLE_RIE_Coupon_Length = CEngineRef.STYLE_RIE_Coupon_Length

            ' Auto width overwrites the stored width with the structure height, so a width entered
            ' by the user is lost while auto width is on.
            CEngineRef.STYLE_RIE_Coupon_Width = sngAutoWidth

            ' In both branches a right extent past the length sets the too-short and test trace
            ' flags together, so CheckForErrors then reports both.
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE_RIE_Coupon_Length, CEngineRef.STYLE_RIE_Coupon_Width)

            'IS THE GENERATED TRACK STRUCTURE AREA OUTSIDE THE COUPON AREA?
            If (_sngStructureRight_Extent > CEngineRef.STYLE_RIE_Coupon_Length) Then
                'SET FLAG TO INDICATE TO USER THAT COUPON IS TOO SHORT
                _blnCouponTooShort = True
                _blnTestTraceOutOfCouponBoundary = True

            Else
                '================================================================================================================
                '================================================================================================================
                'SET FLAG TO INDICATE TO USER THAT COUPON IS NOT TOO SHORT
                _blnCouponTooShort = False
                _blnTestTraceOutOfCouponBoundary = False

                '================================================================================================================
                '================================================================================================================
            End If
        End If

    End Sub

    ''' <summary>
    ''' Rebuilds the error list from the flags of the last Generate. The order is reference trace,
    ''' test trace, too short, then the two via checks.
    ''' </summary>
    Public Function CheckForErrors() As CCouponError_Collection
        Dim oneError As CCouponError

        ' Clearing here keeps errors from a previous call out of the new result.
        _ErrorColl.Clear()

        If _blnReferenceTraceOutOfCouponBoundary Then
            oneError = New CCouponError(_locErrorStringResource.GetString("STR_ERR_007_RIE_REF_TRACE_OUT_OF_COUPON_BOUNDARY"), _locErrorStringResource.GetString("STR_SOL_007_RIE_REF_TRACE_OUT_OF_COUPON_BOUNDARY"))
            _ErrorColl.Add(oneError)
        End If

        If _blnTestTraceOutOfCouponBoundary Then
            oneError = New CCouponError(_locErrorStringResource.GetString("STR_ERR_008_RIE_TEST_TRACE_OUT_OF_COUPON_BOUNDARY"), _locErrorStringResource.GetString("STR_SOL_008_RIE_TEST_TRACE_OUT_OF_COUPON_BOUNDARY"))
            _ErrorColl.Add(oneError)
        End If

        If _blnCouponTooShort Then
            oneError = New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
            _ErrorColl.Add(oneError)
        End If
        If _blnViaHolesLargerThanSignalPads Then
            oneError = New CCouponError(_locErrorStringResource.GetString("STR_ERR_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"), _locErrorStringResource.GetString("STR_SOL_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"))
            _ErrorColl.Add(oneError)
        End If
        If _blnViaHolesLargerThanGroundPads Then
            oneError = New CCouponError(_locErrorStringResource.GetString("STR_ERR_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"), _locErrorStringResource.GetString("STR_SOL_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"))
            _ErrorColl.Add(oneError)
        End If

        ' Returns the shared collection, not a copy.
        CheckForErrors = _ErrorColl

    End Function

    ''' <summary>
    ''' Recomputes the list from structure types alone, without ToBeGenerated. It therefore also
    ''' lists structures that were never marked for generation.
    ''' </summary>
    Public Function GetListOfIncompatibleStructures() As List(Of CUnGeneratedStructure)
        'THIS IS DONE IN CASE THE ENGINE REMOVES THE int-POTENTIALLY-INCOMPATIBLESTRUCTURESITEMS.
        Dim tmpList As List(Of CUnGeneratedStructure) = New List(Of CUnGeneratedStructure)
        Dim tmpStructure As CStructure

        For inStructIndex As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1

            tmpStructure = CEngineRef.ImpStructuresRef.StructuresUsedList(inStructIndex)

            ' Uses the same eligibility test as Generate, so the two agree on which types this
            ' style cannot draw.
            If Not ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularSingleEnded(tmpStructure.Structure_MainType).Item1 Then
                tmpList.Add(New CUnGeneratedStructure(inStructIndex, tmpStructure.Structure_ID, tmpStructure.Structure_Name, tmpStructure.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_SE_StructuresForThisStyle))
            End If
        Next inStructIndex

        Return tmpList
    End Function
End Class
