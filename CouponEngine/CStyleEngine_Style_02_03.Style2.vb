Imports System.Drawing
Imports System.IO
Imports ControlledImpedanceStructures
Imports StackLayerData
Imports System.Resources


Partial Public NotInheritable Class CStyleEngine_Style_02_03
    Public ReadOnly Property CEngineRef As CCouponEngine
        Get
            Return _CEngineRef
        End Get
    End Property

    Private _blnCouponTooShort As Boolean = False
    Private _blnImpText_PadCollision As Boolean = False
    Private _blnViaHolesLargerThanSignalPads As Boolean = False
    Private _blnViaHolesLargerThanGroundPads As Boolean = False

    Private ReadOnly _ErrorColl As New CCouponError_Collection


    ''' <summary>
    ''' Loaded when the engine is constructed. If the LocalizationResource assembly cannot be
    ''' found, Assembly.Load throws and construction fails.
    ''' </summary>
    Private ReadOnly _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    Private ReadOnly _locErrorStringResource As New ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)

#Region "Common"

    Public Sub New(ByRef a_cEngRef As CCouponEngine)
        Me._CEngineRef = a_cEngRef
    End Sub

    ''' <summary>
    ''' A style other than STYLE2 or STYLE3 generates nothing.
    ''' </summary>
    Public Sub Generate(ByVal a_eStyle As MConstants_MISC.eCOUPONSTYLE)
        'Generate the coupon based on a specified style and based on the structure list.
        Select Case a_eStyle
            Case MConstants_MISC.eCOUPONSTYLE.STYLE2
                Style2_Generate()
            Case MConstants_MISC.eCOUPONSTYLE.STYLE3
                Style3_Generate()
        End Select

    End Sub
    ''' <summary>
    ''' Called at the start of each generation so that flags from an earlier pass don't carry
    ''' over.
    ''' </summary>
    Private Sub Reset_Warning_Flags()
        _blnImpText_PadCollision = False
        _blnCouponTooShort = False
        _blnViaHolesLargerThanSignalPads = False
        _blnViaHolesLargerThanGroundPads = False
    End Sub

#End Region

#Region "Style2"

    Private Sub Style2_Generate()
        Reset_Warning_Flags()
        CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE2

        'METHOD
        '1. Generate ground pads on the bottom layer.  Calculate x-center of coupon
        '2. Generate signal pad at each ground pad location
        '3. Generate antipads
        'Loop for every stackup layer
        'For every signal-ground pad pair, generate an antipad

        '***********************************************************
        '1. Generate ground pads in a row on the bottom layer
        'Calculate starting x-position to work with.
        'This is the x-location of the first ground pad
        'need to get number of signal pads in order to get number of ground pads
        CEngineRef.SetTotalNumberOfSignalPads_Style2_3()

        'need to reset max vertical distance because function checks for max distance used, causing err in regenerating from json
        CEngineRef.STYLE2_3_MaxVerticalDistanceUsed = 0

        ' Footprints must exist before pads are placed, because both pad generators read their
        ' pitch from the differential footprint.
        If CEngineRef.Probe.CurrentSelected_SingleEndedProbe <> "" Then
            CEngineRef.Probe.Generate_SingleEnded_ProbeFootPrint_Style2And3()
        End If
        If CEngineRef.Probe.CurrentSelected_DifferentialProbe <> "" Then
            CEngineRef.Probe.Generate_Differential_ProbeFootprint_Style2And3()
        End If
        Dim structHoleLayers As MConstants_MISC.structHOLELAYER_DATA = CEngineRef.Get_DrillHole_StartEnd_Layer()

        Dim pntStartingOffset As New System.Drawing.PointF
        ' X is the margin from the left edge to the first column. A Y of 0 puts the ground row
        ' on the coupon's X axis.
        pntStartingOffset.X = CEngineRef.STYLE2_3_PadToEdgeOffset
        pntStartingOffset.Y = 0

        M2_GenerateGroundPads(structHoleLayers, pntStartingOffset)
        M2_GenerateSignalPads(structHoleLayers, pntStartingOffset)

        'Setup the Coupon Size
        'Structures are always generated starting from top left going down.
        'The pin is always pntStartingOffset from the top left corner.  If it is an SE Pair,
        'then there is a differential distance between the SE pads

        Dim diff_structs As New List(Of Integer)
        Dim se_structs As New List(Of Integer)

        ' i is the position in StructuresUsedList and is the value CUnGeneratedStructure
        ' records. Structures with ToBeGenerated False are skipped without any record.
        For i As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1

            Dim iProcessedStructureID As Integer = -1
            Dim objStruct As CStructure = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(i)

            If objStruct.ToBeGenerated Then
                If CStructuresMain.IsTypeOnlyRegularSingleEnded(objStruct.Structure_MainType).Item1 Then
                    Dim intSignalPadIndex As Integer
                    Dim intEndSignalPadIndex As Integer
                    ' False selects the alternating pad search and True the non-alternating
                    ' one. Every branch below repeats the same switch.
                    If CEngineRef.STYLE2_3_StructurePlacementPattern = False Then
                        intSignalPadIndex = Get_Next_Available_PadIndex(objStruct.SignalLayer1)
                    Else
                        intSignalPadIndex = Get_Next_Available_PadIndex_NonAlternating(objStruct.SignalLayer1)
                    End If

                    ' -1 means no free pad on SignalLayer1. The structure is recorded as
                    ' NoSpaceOrPadAvailable and nothing is drawn for it.
                    If intSignalPadIndex = -1 Then
                        _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, objStruct.Structure_ID, objStruct.Structure_Name, objStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                        Continue For
                    End If

                    'find the index of the signal pad at the opposite end
                    intEndSignalPadIndex = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList.Item(intSignalPadIndex).SignalID, objStruct.SignalLayer1)

                    ' This branch, like every other branch below, keys the structure by its
                    ' Structure_ID, which the CITS export looks the grouped list up by.
                    iProcessedStructureID = objStruct.Structure_ID
                    Me.Add_Structure_SingleEnded(iProcessedStructureID, intSignalPadIndex, intEndSignalPadIndex, objStruct)
                    se_structs.Add(iProcessedStructureID)
                ElseIf CStructuresMain.IsTypeOnlyRegularDifferential(objStruct.Structure_MainType).Item1 Then

                    Dim iPairPadIndexes As MConstants_MISC.structDIFF_PAD_PAIR_DATA

                    If CEngineRef.STYLE2_3_StructurePlacementPattern = False Then
                        iPairPadIndexes = Get_Next_Available_Pair_PadIndex(objStruct.SignalLayer1)
                    Else
                        iPairPadIndexes = Get_Next_Available_Pair_PadIndex_NonAlternating(objStruct.SignalLayer1)
                    End If

                    ' A pair counts as unplaced only when both indexes are -1.
                    If iPairPadIndexes.Pad1Index = -1 AndAlso iPairPadIndexes.Pad2Index = -1 Then
                        _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, objStruct.Structure_ID, objStruct.Structure_Name,
                                                                             objStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                        Continue For
                    End If

                    Dim iPad1EndPadIndex As Integer = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList.Item(iPairPadIndexes.Pad1Index).SignalID, objStruct.SignalLayer1)
                    Dim iPad2EndPadIndex As Integer = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList.Item(iPairPadIndexes.Pad2Index).SignalID, objStruct.SignalLayer1)

                    iProcessedStructureID = objStruct.Structure_ID
                    ' Above or below is decided from the pair's first pad alone. Each pad's
                    ' opposite end pad is looked up separately above.
                    If IsSignalAboveOrBelowGND(CEngineRef.SignalPadList.Item(iPairPadIndexes.Pad1Index).SignalID) = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND Then
                        'signal pads are above the GND pads
                        Add_Structure_Diff_Above(iProcessedStructureID, iPairPadIndexes.Pad1Index, iPairPadIndexes.Pad2Index, iPad1EndPadIndex, iPad2EndPadIndex, objStruct)
                    Else
                        'signal pads are below the GND pads
                        Add_Structure_Diff_Below(iProcessedStructureID, iPairPadIndexes.Pad1Index, iPairPadIndexes.Pad2Index, iPad1EndPadIndex, iPad2EndPadIndex, objStruct)
                    End If

                    diff_structs.Add(iProcessedStructureID)                                       'Get the index of the struct
                ElseIf CStructuresMain.IsTypeAnyCoplanarStrips(objStruct.Structure_MainType) Then
                    _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, objStruct.Structure_ID, objStruct.Structure_Name,
                                                                         objStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.StructureUnsupportedForStyle))
                    Continue For

                ElseIf CStructuresMain.IsTypeOnlySingleEndedCoplanarWaveguide(objStruct.Structure_MainType).Item1 Then

                    Dim intSignalPadIndex As Integer
                    Dim intEndSignalPadIndex As Integer
                    If CEngineRef.STYLE2_3_StructurePlacementPattern = False Then
                        intSignalPadIndex = Get_Next_Available_PadIndex(objStruct.SignalLayer1)
                    Else
                        intSignalPadIndex = Get_Next_Available_PadIndex_NonAlternating(objStruct.SignalLayer1)
                    End If

                    If intSignalPadIndex = -1 Then
                        _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, objStruct.Structure_ID, objStruct.Structure_Name, objStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                        Continue For
                    End If

                    'find the index of the signal pad at the opposite end
                    intEndSignalPadIndex = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList.Item(intSignalPadIndex).SignalID, objStruct.SignalLayer1)
                    iProcessedStructureID = objStruct.Structure_ID
                    Me.Add_Structure_SingleEnded_Coplanar_Waveguide(iProcessedStructureID, intSignalPadIndex, intEndSignalPadIndex, objStruct)
                    se_structs.Add(iProcessedStructureID)

                ElseIf CStructuresMain.IsTypeOnlyDifferentialCoplanarWaveguide(objStruct.Structure_MainType).Item1 Then
                    Dim iPairPadIndexes As MConstants_MISC.structDIFF_PAD_PAIR_DATA
                    If CEngineRef.STYLE2_3_StructurePlacementPattern = False Then
                        iPairPadIndexes = Get_Next_Available_Pair_PadIndex(objStruct.SignalLayer1)
                    Else
                        iPairPadIndexes = Get_Next_Available_Pair_PadIndex_NonAlternating(objStruct.SignalLayer1)
                    End If

                    If iPairPadIndexes.Pad1Index = -1 AndAlso iPairPadIndexes.Pad2Index = -1 Then
                        _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, objStruct.Structure_ID, objStruct.Structure_Name,
                                                                             objStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                        Continue For
                    End If

                    'find the indexes of the signal pads at the opposite end
                    Dim iPad1EndPadIndex As Integer = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList.Item(iPairPadIndexes.Pad1Index).SignalID, objStruct.SignalLayer1)
                    Dim iPad2EndPadIndex As Integer = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList.Item(iPairPadIndexes.Pad2Index).SignalID, objStruct.SignalLayer1)

                    iProcessedStructureID = objStruct.Structure_ID
                    If IsSignalAboveOrBelowGND(CEngineRef.SignalPadList.Item(iPairPadIndexes.Pad1Index).SignalID) = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND Then
                        'signal pads are above the GND pads
                        Add_Structure_Diff_Coplanar_Waveguide_Above(iProcessedStructureID, iPairPadIndexes.Pad1Index, iPairPadIndexes.Pad2Index, iPad1EndPadIndex,
                                                                        iPad2EndPadIndex, objStruct)
                    Else
                        'signal pads are below the GND pads
                        Add_Structure_Diff_Coplanar_Waveguide_Below(iProcessedStructureID, iPairPadIndexes.Pad1Index, iPairPadIndexes.Pad2Index, iPad1EndPadIndex,
                                                                        iPad2EndPadIndex, objStruct)
                    End If

                    diff_structs.Add(iProcessedStructureID)                                        'Get the index of the struct

                ElseIf CStructuresMain.IsTypeOnlyBroadside(objStruct.Structure_MainType) Then
                    Dim iPairPadIndexes As MConstants_MISC.structDIFF_PAD_PAIR_DATA
                    If CEngineRef.STYLE2_3_StructurePlacementPattern = False Then
                        iPairPadIndexes = Get_Next_Available_Pair_PadIndex(objStruct.SignalLayer1)
                    Else
                        iPairPadIndexes = Get_Next_Available_Pair_PadIndex_NonAlternating(objStruct.SignalLayer1)
                    End If

                    If iPairPadIndexes.Pad1Index = -1 AndAlso iPairPadIndexes.Pad2Index = -1 Then
                        _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, objStruct.Structure_ID, objStruct.Structure_Name,
                                                                             objStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                        Continue For
                    End If

                    'find the indexes of the signal pads at the opposite end
                    Dim iPad1EndPadIndex As Integer = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList.Item(iPairPadIndexes.Pad1Index).SignalID, objStruct.SignalLayer1)
                    Dim iPad2EndPadIndex As Integer = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList.Item(iPairPadIndexes.Pad2Index).SignalID, objStruct.SignalLayer1)

                    iProcessedStructureID = objStruct.Structure_ID
                    If IsSignalAboveOrBelowGND(CEngineRef.SignalPadList.Item(iPairPadIndexes.Pad1Index).SignalID) = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND Then
                        'signal pads are above the GND pads
                        Add_Structure_Broadside_Above(iProcessedStructureID, iPairPadIndexes.Pad1Index, iPairPadIndexes.Pad2Index, iPad1EndPadIndex,
                                                                        iPad2EndPadIndex, objStruct)
                    Else
                        'signal pads are below the GND pads
                        Add_Structure_Broadside_Below(iProcessedStructureID, iPairPadIndexes.Pad1Index, iPairPadIndexes.Pad2Index, iPad1EndPadIndex,
                                                                        iPad2EndPadIndex, objStruct)
                    End If
                    diff_structs.Add(iProcessedStructureID)                                        'Get the index of the struct
                Else
                    ' Types that match no branch are skipped and are not added to
                    ' IncompatibleStructuresList.
                    Continue For
                End If

            End If
        Next


        ' The grouped list holds all single-ended entries first, then all differential ones,
        ' each group in StructuresUsedList order.
        _CEngineRef.Style2_3_GroupedStructureTypesList.Clear()
        _CEngineRef.Style2_3_GroupedStructureTypesList.AddRange(se_structs)
        _CEngineRef.Style2_3_GroupedStructureTypesList.AddRange(diff_structs)

        'every pad has been added, secondary build functions run through each pad, antipad,
        'and hole to determine proper vars like coupon size & bounds, hole layers, and
        'which planes to add neg image and open antipad to

        Generate_CouponSize(pntStartingOffset)
        Generate_Plane_Layers()
        Generate_Coupon_Outline()

        Dim sizeOfUsrTxt As SizeF = CEngineRef.GetGerberStringSize_UserDefinedText()
        ' Text is centered horizontally by shifting it left by half its width. Y stays at half
        ' the coupon height with no correction for text height.
        Dim centerOfUsrText As New PointF((CEngineRef.CouponSize.Width / 2), (CEngineRef.CouponSize.Height / 2))
        centerOfUsrText.X -= sizeOfUsrTxt.Width / 2
        Dim iLayerToGenerateTextOn As Integer = _CEngineRef.StackupRef.FirstLayerNumber
        If (Not _CEngineRef.IsSignalLayer(iLayerToGenerateTextOn)) AndAlso (Not _CEngineRef.IsMixedLayerProcessedAsSignal(iLayerToGenerateTextOn)) _
           AndAlso (Not _CEngineRef.IsPlaneLayer(iLayerToGenerateTextOn)) Then
            _CEngineRef.IsMixedLayerProcessedAsPlane(iLayerToGenerateTextOn)
        End If

        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True Then
            CEngineRef.Generate_User_Defined_Text_Top_Layer(centerOfUsrText, -1)
        End If
        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True Then
            CEngineRef.Generate_User_Defined_Text_Bottom_Layer(centerOfUsrText, -1)
        End If
        GenerateText_PadIndex_And_ImpedanceLabels_Vertical()

        'generate copper theiving
        If CEngineRef.CopperThievingOn = True Then CEngineRef.Generate_Copper_Thieving_For_Layers()

        'check if the via holes are larger than the signal & ground pads
        If _CEngineRef.STYLE2_3_Via_Hole_Size > _CEngineRef.STYLE2_3_Signal_Pad_Size Then
            _blnViaHolesLargerThanSignalPads = True
        End If
        If _CEngineRef.STYLE2_3_Via_Hole_Size > _CEngineRef.STYLE2_3_Ground_Pad_Size Then
            _blnViaHolesLargerThanGroundPads = True
        End If

        '***********************************************************
        _CEngineRef.Shell_Sort_AntiTraces_By_Layer(MConstants_MISC.eSORT_ORDER.ASCENDING)
        'Add any structures to the IncompatibleStructures List that were not generated
        _CEngineRef.DisableStructuresOnIncompatibleList()

    End Sub

    ''' <summary>
    ''' Autocalculates the width of the coupon based on the maximum vertical distance used.
    ''' </summary>
    ''' <returns>auto calculated width as a single</returns>
    Public Function Get_AutoWidth_Size() As Single

        ' For example, a max vertical distance of 0.3 and a text size of 0.05 give 0.3 * 2 +
        ' 0.05 * 4 = 0.8.
        Return CEngineRef.STYLE2_3_MaxVerticalDistanceUsed * 2 + (CEngineRef.UserCouponTextSize * 4)

    End Function

    Private Sub Generate_CouponSize(ByRef pntFirstGNDPinOffset As PointF)

        Dim sngMaxWidth As Single
        sngMaxWidth = Get_AutoWidth_Size()

        ' With auto width off, the stored length and width are used as entered. With it on,
        ' only the width is replaced by the computed value, which is also written back to
        ' STYLE2_3_Coupon_Width.
        If CEngineRef.STYLE2_3_Coupon_AutoWidth = False Then
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE2_3_Coupon_Length, CEngineRef.STYLE2_3_Coupon_Width)
        ElseIf CEngineRef.STYLE2_3_Coupon_AutoWidth = True Then
            CEngineRef.STYLE2_3_Coupon_Length = CEngineRef.STYLE2_3_Coupon_Length
            CEngineRef.STYLE2_3_Coupon_Width = sngMaxWidth
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE2_3_Coupon_Length, CEngineRef.STYLE2_3_Coupon_Width)
        End If

    End Sub

    ''' <summary>
    ''' Places one row of square ground pads on every stackup layer, at the same positions on
    ''' every layer. The right group's X is taken from CouponSize.Width, so the width must
    ''' already be set when this runs, because Generate_CouponSize runs only after all pads are
    ''' placed.
    ''' </summary>
    Private Sub M2_GenerateGroundPads(ByVal a_holeLayers As MConstants_MISC.structHOLELAYER_DATA, ByVal a_pntEdgePinOffset As PointF)
        'Get the center of the signal pad.  The center of the signal pad ( x and y location ) 
        'should be the same as all of the ground pads
        'for the coupon.
        'get the scale factor to convert from inches to what ever units the imported file is in

        Dim sngSignalGndPadXDeltaDistance As Single = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * CEngineRef.GetCurrentUnitsConversionFactor()
        Dim pntLocationOffset As New System.Drawing.PointF(a_pntEdgePinOffset.X, a_pntEdgePinOffset.Y)
        'Generate ground pads on every conductive Layer
        '.LayerNumber is the main layer designator for the Layer, not the index of the array

        Dim iPadIndex As Integer
        Dim objGndPad As CCouponPad_Ground
        Dim intLayerNumber As Integer
        ' The division is floating point and the Integer result uses banker's rounding, so 6
        ' signal pads give 3, 5 give 2 and 7 give 4 (3.5 rounds to even). Signal pads sit two
        ' per column, so this is also the number of ground-pad columns per layer.
        Dim intHalfNumGNDPads As Integer = CEngineRef.TotalNumberOfSignalPads / 2
        ' The ground row lies on the starting Y, which Style2_Generate sets to 0. Signal pads
        ' are placed symmetrically above and below it.
        _sngCenterOfCouponY = pntLocationOffset.Y
        For j = 0 To CEngineRef.StackupRef.LayersList.Count - 1
            intLayerNumber = CEngineRef.StackupRef.LayersList(j).LayerNumber
            ' Reset for each layer so every layer gets pads at identical X and Y positions.
            pntLocationOffset = New System.Drawing.PointF(a_pntEdgePinOffset.X, a_pntEdgePinOffset.Y)
            For iter As Integer = 0 To intHalfNumGNDPads - 1
                iPadIndex = iter + 1
                objGndPad = New CCouponPad_Ground(iPadIndex, New System.Drawing.PointF(pntLocationOffset.X, pntLocationOffset.Y),
                                                  MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND,
                                                  New Drawing.SizeF(CEngineRef.STYLE2_3_Ground_Pad_Size, CEngineRef.STYLE2_3_Ground_Pad_Size),
                                                  CEngineRef.StackupRef.LayersList(j).LayerNumber)
                CEngineRef.AddPad_Ground(objGndPad)

                ' Holes are added only while the first layer in LayersList is placed. This
                ' gives one hole per pad location, spanning a_holeLayers' start and end
                ' layers, rather than one per layer.
                If intLayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber Then
                    'add holes to the cstyle layer only once, add through holes and microvias to coupon
                    CEngineRef.AddHole(New PointF(pntLocationOffset.X, pntLocationOffset.Y),
                                       CEngineRef.STYLE2_3_Via_Hole_Size, a_holeLayers.StartLayer, a_holeLayers.EndLayer,
                                       MConstants_MISC.eHOLE_TYPE.NORMAL)
                End If

                'If ground pads are in first column then calculate next pads x pos simply
                If iter = (intHalfNumGNDPads / 2) - 1 Then
                    'same y pos as ground pads for left column, use width of coupon to calc next pads x pos
                    pntLocationOffset.X = CEngineRef.CouponSize.Width - a_pntEdgePinOffset.X - (sngSignalGndPadXDeltaDistance * ((intHalfNumGNDPads / 2) - 1))
                Else
                    pntLocationOffset.X += sngSignalGndPadXDeltaDistance
                End If
            Next
        Next

    End Sub

#Region "Signal Pads for Style 2"

    ''' <summary>
    ''' Places two round signal pads per ground-pad column on every layer, one at +Y pitch and
    ''' one at -Y pitch from the ground row. The column split and X steps must match
    ''' M2_GenerateGroundPads so that each signal pair shares its ground pad's X.
    ''' </summary>
    Private Sub M2_GenerateSignalPads(ByVal a_holeLayers As MConstants_MISC.structHOLELAYER_DATA, ByVal a_pntEdgePinOffset As PointF)

        'get the scale factor to convert from inches to what ever units the imported file is in
        Dim sngSignalGndPadXDeltaDistance As Single = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * CEngineRef.GetCurrentUnitsConversionFactor()
        ' Y offset of both signal pads from the ground row, taken from the Y of the third
        ' footprint point.
        Dim sngSignalGndPadYDeltaDistance As Single = CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * CEngineRef.GetCurrentUnitsConversionFactor()
        Dim iPadIndex As Integer = 0
        Dim pntSigPadOffset As PointF
        Dim intHalfNumSigPads As Integer = CEngineRef.TotalNumberOfSignalPads / 2

        'pad index (each signal pad has ID of 1 and must be incremented)
        Dim objSigPad As CCouponPad_Signal
        Dim structSignalPadSize As New SizeF(CEngineRef.STYLE2_3_Signal_Pad_Size, CEngineRef.STYLE2_3_Signal_Pad_Size)

        For Each objLayer As StackLayerData.CLayer In CEngineRef.StackupRef.LayersList
            'Add one column of pads per layer
            pntSigPadOffset = New System.Drawing.PointF(a_pntEdgePinOffset.X, a_pntEdgePinOffset.Y)
            ' Numbering restarts on each layer, so a signal pad is identified by index and
            ' layer together. Within a layer, odd indexes are the pads above the ground row
            ' and even indexes the pads below.
            iPadIndex = 0

            For iter As Integer = 0 To intHalfNumSigPads - 1
                iPadIndex += 1

                ' On plane layers, and on mixed layers treated as planes, an antipad the size
                ' of the signal pad plus the antipad addition goes at the signal pad's
                ' position.
                If objLayer.LayerType = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(objLayer.LayerNumber) Then
                    ' this is needed for cases where plane is only a portion of any area
                    ' add an antipad
                    CEngineRef.Add_AntiPad(New System.Drawing.PointF(pntSigPadOffset.X, pntSigPadOffset.Y + sngSignalGndPadYDeltaDistance), MConstants_MISC.eSHAPE.ROUND, iPadIndex, CEngineRef.STYLE2_3_Signal_Pad_Size + CEngineRef.STYLE2_3_Anti_Pad_Addition_Size, objLayer.LayerNumber)
                End If

                ' add a second pad above the ground pad

                objSigPad = New CCouponPad_Signal(0, iPadIndex, New System.Drawing.PointF(pntSigPadOffset.X, pntSigPadOffset.Y + sngSignalGndPadYDeltaDistance),
                                                  MConstants_MISC.eSHAPE.ROUND, MConstants_MISC.ePADTYPE.SIGNAL, structSignalPadSize, objLayer.LayerNumber)
                CEngineRef.AddPad_Signal(objSigPad)

                If objLayer.LayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber Then
                    'add holes to the cstyle layer only once, add through holes and microvias to coupon
                    'start layer 0 is always the top layer, end end layer is the number of Layers -1
                    CEngineRef.AddHole(New PointF(pntSigPadOffset.X, pntSigPadOffset.Y + sngSignalGndPadYDeltaDistance),
                                       CEngineRef.STYLE2_3_Via_Hole_Size, a_holeLayers.StartLayer, a_holeLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                End If

                'next column of pads, same current layer
                iPadIndex += 1
                If objLayer.LayerType = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(objLayer.LayerNumber) Then
                    ' this is needed for cases where plane is only a portion of any area
                    ' add an antipad below the ground pad
                    CEngineRef.Add_AntiPad(New System.Drawing.PointF(pntSigPadOffset.X, pntSigPadOffset.Y - sngSignalGndPadYDeltaDistance), MConstants_MISC.eSHAPE.ROUND, iPadIndex, CEngineRef.STYLE2_3_Signal_Pad_Size + CEngineRef.STYLE2_3_Anti_Pad_Addition_Size, objLayer.LayerNumber)
                End If

                'add another pad below the ground pad
                'second signal pads will always be the mating pair of differentials
                objSigPad = New CCouponPad_Signal(0, iPadIndex, New System.Drawing.PointF(pntSigPadOffset.X, pntSigPadOffset.Y - sngSignalGndPadYDeltaDistance),
                                                   MConstants_MISC.eSHAPE.ROUND, MConstants_MISC.ePADTYPE.SIGNAL, structSignalPadSize, objLayer.LayerNumber)
                CEngineRef.AddPad_Signal(objSigPad)

                If objLayer.LayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber Then
                    'add holes to the cstyle layer only once, add through holes and microvias to coupon
                    'start layer 0 is always the top layer, end end layer is the number of Layers -1
                    CEngineRef.AddHole(New PointF(pntSigPadOffset.X, pntSigPadOffset.Y - sngSignalGndPadYDeltaDistance),
                                       CEngineRef.STYLE2_3_Via_Hole_Size, a_holeLayers.StartLayer, a_holeLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                End If

                ' Same split rule and jump as the ground pads. Changing one without the other
                ' moves signal pads off their ground pads' columns.
                If iter = (intHalfNumSigPads / 2) - 1 Then
                    'same y pos as signal pads for first column, use width of coupon to calc next pads x pos
                    pntSigPadOffset.X = CEngineRef.CouponSize.Width - a_pntEdgePinOffset.X - (sngSignalGndPadXDeltaDistance * ((intHalfNumSigPads / 2) - 1))
                Else
                    pntSigPadOffset.X += sngSignalGndPadXDeltaDistance
                End If


            Next 'pad to add

        Next
    End Sub

#End Region


#End Region

End Class
