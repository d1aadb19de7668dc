Imports System.Drawing
Imports System.Resources
Imports ControlledImpedanceStructures

''' <summary>
''' Style 4: one row per structure, the rows stacked STYLE4_SpaceBetweenStructures apart about the
''' coupon centre line (moved by STYLE4_LaunchPadOffset_Y_FromCenter). Each row runs straight along
''' the coupon from a probe launch STYLE4_LaunchPadOffset_X_FromEdge in from the left edge to the
''' mirrored launch at the right edge, or only to that point when STYLE4_LaunchPadsBothEnds is off.
''' The probes are the style 2 pair (Check_And_Accept_Style4_ProbePair), turned a quarter so that
''' their grounds face the coupon edge. Guard rails run either side of each row.
''' </summary>
Public NotInheritable Class CStyleEngine_Style_04

#Region "Members"
    ' Reference to the controlled impedance coupon engine project
    Private ReadOnly _CEngineRef As CCouponEngine

    Private _blnCouponTooShort As Boolean = False
    Private _blnViaHolesLargerThanSignalPads As Boolean = False
    Private _blnViaHolesLargerThanGroundPads As Boolean = False

    ' Pad IDs run on from one launch to the next. A pad keeps its ID on every layer.
    Private _intNextSignalID As Integer
    Private _intNextGroundID As Integer

    Private ReadOnly _ErrorColl As New CCouponError_Collection
    Private Shared ReadOnly _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    Private Shared ReadOnly _locErrorStringResource As New ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)
#End Region

#Region "Common"

    Public Sub New(ByRef a_cEngRef As CCouponEngine)
        Me._CEngineRef = a_cEngRef
    End Sub

    Public Sub Generate()
        _blnCouponTooShort = False
        _intNextSignalID = 1
        _intNextGroundID = 1

        _CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE4
        _CEngineRef.SetTotalNumberOfSignalPads_Style4()
        _CEngineRef.STYLE4_MaxVerticalDistanceUsed = 0

        If _CEngineRef.Probe.CurrentSelected_SingleEndedProbe <> "" Then _CEngineRef.Probe.Generate_SingleEnded_ProbeFootPrint_Style2And3()
        If _CEngineRef.Probe.CurrentSelected_DifferentialProbe <> "" Then _CEngineRef.Probe.Generate_Differential_ProbeFootprint_Style2And3()

        ' Rows go top to bottom in StructuresUsedList order, the stack centred on the offset.
        Dim lstRows As List(Of Integer) = Get_Structures_To_Generate(_CEngineRef)
        Dim sngStackHeight As Single = _CEngineRef.STYLE4_SpaceBetweenStructures * (lstRows.Count - 1)
        For Each i As Integer In lstRows
            sngStackHeight += Get_Footprint_XSpread(_CEngineRef, Get_Footprint(_CEngineRef.ImpStructuresRef.StructuresUsedList(i)))
        Next

        Dim sngRowY As Single = _CEngineRef.STYLE4_LaunchPadOffset_Y_FromCenter + sngStackHeight / 2
        For Each i As Integer In lstRows
            Add_Structure(i, sngRowY)
            sngRowY -= Get_Footprint_XSpread(_CEngineRef, Get_Footprint(_CEngineRef.ImpStructuresRef.StructuresUsedList(i))) + _CEngineRef.STYLE4_SpaceBetweenStructures
        Next

        Finish_Coupon(_CEngineRef, _CEngineRef.STYLE4_Coupon_Length, _CEngineRef.STYLE4_Coupon_Width, _CEngineRef.STYLE4_Coupon_AutoWidth, Get_AutoWidth_Size(), _blnCouponTooShort)
        _blnViaHolesLargerThanSignalPads = _CEngineRef.STYLE4_Via_Hole_Size > _CEngineRef.STYLE4_Signal_Pad_Size
        _blnViaHolesLargerThanGroundPads = _CEngineRef.STYLE4_Via_Hole_Size > _CEngineRef.STYLE4_Ground_Pad_Size
    End Sub

#End Region

#Region "Structures"

    ''' <summary>
    ''' Single-ended structures take the single-ended probe; differential and broadside ones take
    ''' the differential probe.
    ''' </summary>
    Private Function Get_Footprint(ByVal a_objStruct As CStructure) As MConstants_MISC.structPROBE_FOOTPRINT_DATA()
        If CStructuresMain.IsTypeAnySingleEnded(a_objStruct.Structure_MainType) Then Return _CEngineRef.Probe.ProbeFootPrintArray_SingleEnded
        Return _CEngineRef.Probe.ProbeFootPrintArray_Differential
    End Function

    ''' <summary>
    ''' Adds the launches, traces, guard rails and impedance label of one structure. a_sngRowY is
    ''' the Y of its first signal pad.
    ''' </summary>
    Private Sub Add_Structure(ByVal a_intStructureIndex As Integer, ByVal a_sngRowY As Single)
        Dim objStruct As CStructure = _CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex)
        Dim arrFootprint() As MConstants_MISC.structPROBE_FOOTPRINT_DATA = Get_Footprint(objStruct)
        Dim blnSingleEnded As Boolean = CStructuresMain.IsTypeAnySingleEnded(objStruct.Structure_MainType)
        Dim blnBroadside As Boolean = CStructuresMain.IsTypeOnlyBroadside(objStruct.Structure_MainType)

        ' The probe must offer one signal pin per trace.
        Dim intSignalPins As Integer = Array.FindAll(arrFootprint, Function(p) p.Type = MConstants_MISC.ePADTYPE.SIGNAL).Length
        If intSignalPins < If(blnSingleEnded, 1, 2) Then
            _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(a_intStructureIndex, objStruct.Structure_ID, objStruct.Structure_Name, objStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
            Return
        End If

        Dim sngLeftX As Single = _CEngineRef.STYLE4_LaunchPadOffset_X_FromEdge
        Dim sngRightX As Single = _CEngineRef.STYLE4_Coupon_Length - _CEngineRef.STYLE4_LaunchPadOffset_X_FromEdge
        If sngRightX - sngLeftX < _CEngineRef.STYLE4_Signal_Pad_Size Then _blnCouponTooShort = True

        Dim lstLeft As List(Of PointF) = Add_Launch(objStruct, arrFootprint, New PointF(sngLeftX, a_sngRowY), 1)
        Dim lstRight As List(Of PointF)
        If _CEngineRef.STYLE4_LaunchPadsBothEnds Then
            lstRight = Add_Launch(objStruct, arrFootprint, New PointF(sngRightX, a_sngRowY), -1)
        Else
            ' Open-ended traces stop where the right launch would be.
            lstRight = lstLeft.ConvertAll(Function(p) New PointF(sngRightX, p.Y))
        End If

        Dim intLayer1 As Integer = objStruct.SignalLayer1
        If Not IsRoutable(_CEngineRef, objStruct) Then Return

        Dim intID As Integer = objStruct.Structure_ID
        Dim sngW1 As Single = objStruct.Structure_W1
        Dim sngAntiTraceWidth As Single = Get_AntiTraceWidth(objStruct)
        Dim sngTopRunY, sngBottomRunY As Single

        If blnSingleEnded Then
            sngTopRunY = lstLeft(0).Y
            sngBottomRunY = sngTopRunY
            Add_Trace_Path(_CEngineRef, intID, {lstLeft(0), lstRight(0)}, sngW1, intLayer1, sngAntiTraceWidth)
        Else
            ' Both traces jog at 45 degrees from the probe pitch to their coupled spacing: W1 + S1
            ' centre to centre, or O1 for broadside pairs, whose second trace is on SignalLayer2.
            Dim sngPitch As Single = lstLeft(0).Y - lstLeft(1).Y
            Dim sngJog As Single = (sngPitch - If(blnBroadside, objStruct.Structure_O1, sngW1 + objStruct.Structure_S1)) / 2
            Dim sngJogX As Single = System.Math.Abs(sngJog)
            sngTopRunY = lstLeft(0).Y - sngJog
            sngBottomRunY = lstLeft(1).Y + sngJog
            Add_Trace_Path(_CEngineRef, intID, {lstLeft(0), New PointF(lstLeft(0).X + sngJogX, sngTopRunY), New PointF(lstRight(0).X - sngJogX, sngTopRunY), lstRight(0)}, sngW1, intLayer1, sngAntiTraceWidth)
            Add_Trace_Path(_CEngineRef, intID, {lstLeft(1), New PointF(lstLeft(1).X + sngJogX, sngBottomRunY), New PointF(lstRight(1).X - sngJogX, sngBottomRunY), lstRight(1)}, sngW1, If(blnBroadside, objStruct.SignalLayer2, intLayer1), sngAntiTraceWidth)
            Add_Pair_Clearance(_CEngineRef, objStruct, lstLeft(0).X + sngJogX, lstRight(0).X - sngJogX, (sngTopRunY + sngBottomRunY) / 2)
        End If

        Dim sngRowTop As Single = System.Math.Max(sngTopRunY + sngW1 / 2, lstLeft(0).Y + _CEngineRef.STYLE4_Signal_Pad_Size / 2)
        If _CEngineRef.STYLE4_Use_Guard_Rails Then
            ' Rails as wide as the trace, Guard_Trace_Separation from the outer traces and clear of
            ' the signal pads.
            Dim sngRailOffset As Single = sngW1 + _CEngineRef.STYLE4_Guard_Trace_Separation
            Dim sngRailInset As Single = _CEngineRef.STYLE4_Signal_Pad_Size / 2 + _CEngineRef.STYLE4_Guard_Trace_Separation + sngW1 / 2
            For Each sngRailY As Single In {sngTopRunY + sngRailOffset, sngBottomRunY - sngRailOffset}
                _CEngineRef.AddTrace(intID, New PointF(lstLeft(0).X + sngRailInset, sngRailY), New PointF(lstRight(0).X - sngRailInset, sngRailY), sngW1, intLayer1, MConstants_MISC.eTRACETYPE.GUARD_RAIL)
                UpdateVerticalSpaceUsed(sngRailY, sngW1 / 2)
            Next
            sngRowTop = System.Math.Max(sngRowTop, sngTopRunY + sngRailOffset + sngW1 / 2)
        End If

        ' The impedance label sits above the row, just right of the left signal pad.
        Dim pntLabel As New PointF(lstLeft(0).X + _CEngineRef.STYLE4_Signal_Pad_Size, sngRowTop + _CEngineRef.STYLE4_ImpedanceTextSize / 2)
        Add_ImpedanceLabels(_CEngineRef, a_intStructureIndex, pntLabel, _CEngineRef.STYLE4_ImpedanceTextSize, _CEngineRef.STYLE4_ImpedanceTextStrokeSize, _CEngineRef.STYLE4_ImpedanceTextAdditionalCharSpacing)
        UpdateVerticalSpaceUsed(pntLabel.Y + _CEngineRef.STYLE4_ImpedanceTextSize / 2, _CEngineRef.STYLE4_ImpedanceTextSize / 2)
    End Sub

    ''' <summary>
    ''' Places one turned probe footprint with its first signal pin at a_pntLaunch. The grounds face
    ''' the coupon edge: a_intDirection is 1 at the left end and -1 at the right. Returns the signal
    ''' pad centres in footprint order.
    ''' </summary>
    Private Function Add_Launch(ByVal a_objStruct As CStructure, ByVal a_arrFootprint As MConstants_MISC.structPROBE_FOOTPRINT_DATA(), ByVal a_pntLaunch As PointF, ByVal a_intDirection As Integer) As List(Of PointF)
        Dim lstSignals As New List(Of PointF)
        Dim pntRef As PointF = Array.Find(a_arrFootprint, Function(p) p.Type = MConstants_MISC.ePADTYPE.SIGNAL).Position

        For Each objPin In a_arrFootprint
            ' A quarter turn: footprint Y runs along the coupon and footprint X runs down it.
            Dim pntPad As New PointF(a_pntLaunch.X + a_intDirection * _CEngineRef.Convert_Default_Inch_To_CurrentUnits(objPin.Position.Y - pntRef.Y),
                                     a_pntLaunch.Y - _CEngineRef.Convert_Default_Inch_To_CurrentUnits(objPin.Position.X - pntRef.X))
            UpdateVerticalSpaceUsed(pntPad.Y, Add_Pin(_CEngineRef, a_objStruct, objPin.Type, pntPad, _intNextSignalID, _intNextGroundID,
                                                      _CEngineRef.STYLE4_Signal_Pad_Size, _CEngineRef.STYLE4_Ground_Pad_Size, _CEngineRef.STYLE4_Anti_Pad_Addition_Size, _CEngineRef.STYLE4_Via_Hole_Size))
            If objPin.Type = MConstants_MISC.ePADTYPE.SIGNAL Then lstSignals.Add(pntPad)
        Next

        Return lstSignals
    End Function

    ''' <summary>
    ''' Records the farthest reach from the coupon centre line (Y = 0).
    ''' </summary>
    Private Sub UpdateVerticalSpaceUsed(ByVal a_sngY As Single, ByVal a_sngHalfSize As Single)
        Dim sngUsed As Single = System.Math.Abs(a_sngY) + a_sngHalfSize
        If sngUsed > _CEngineRef.STYLE4_MaxVerticalDistanceUsed Then _CEngineRef.STYLE4_MaxVerticalDistanceUsed = sngUsed
    End Sub

#End Region

#Region "Shared with style SMA 1"

    ''' <summary>
    ''' The StructuresUsedList positions of the structures to generate. Coplanar strips are not
    ''' supported and are recorded as incompatible instead, as in styles 2 and 3.
    ''' </summary>
    Friend Shared Function Get_Structures_To_Generate(ByVal a_CEngRef As CCouponEngine) As List(Of Integer)
        Dim lstStructures As New List(Of Integer)
        For i As Integer = 0 To a_CEngRef.ImpStructuresRef.StructuresUsedList.Count - 1
            Dim objStruct As CStructure = a_CEngRef.ImpStructuresRef.StructuresUsedList(i)
            If Not objStruct.ToBeGenerated Then Continue For
            If CStructuresMain.IsTypeAnyCoplanarStrips(objStruct.Structure_MainType) Then
                a_CEngRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, objStruct.Structure_ID, objStruct.Structure_Name, objStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.StructureUnsupportedForStyle))
            Else
                lstStructures.Add(i)
            End If
        Next
        Return lstStructures
    End Function

    ''' <summary>
    ''' The X spread of a probe footprint in current units, e.g. 0.1" for ACC274 and 0.2" for SMA.
    ''' </summary>
    Friend Shared Function Get_Footprint_XSpread(ByVal a_CEngRef As CCouponEngine, ByVal a_arrFootprint As MConstants_MISC.structPROBE_FOOTPRINT_DATA()) As Single
        Dim sngMin As Single = a_arrFootprint(0).Position.X
        Dim sngMax As Single = sngMin
        For Each objPin In a_arrFootprint
            sngMin = System.Math.Min(sngMin, objPin.Position.X)
            sngMax = System.Math.Max(sngMax, objPin.Position.X)
        Next
        Return a_CEngRef.Convert_Default_Inch_To_CurrentUnits(sngMax - sngMin)
    End Function

    ''' <summary>
    ''' Adds one probe pin on every layer: a round signal pad (with an anti-pad on plane layers) or a
    ''' square ground pad, and one hole through all layers, and moves on that pin type's ID counter.
    ''' Off the structure's own layers a signal pad carries -1000 minus the structure ID. Returns
    ''' half the pad size; other pin types add nothing and return 0.
    ''' </summary>
    Friend Shared Function Add_Pin(ByVal a_CEngRef As CCouponEngine, ByVal a_objStruct As CStructure, ByVal a_ePinType As MConstants_MISC.ePADTYPE, ByVal a_pntPad As PointF,
                                   ByRef a_intNextSignalID As Integer, ByRef a_intNextGroundID As Integer,
                                   ByVal a_sngSignalPadSize As Single, ByVal a_sngGroundPadSize As Single, ByVal a_sngAntiPadAddition As Single, ByVal a_sngViaHoleSize As Single) As Single
        If a_ePinType <> MConstants_MISC.ePADTYPE.SIGNAL AndAlso a_ePinType <> MConstants_MISC.ePADTYPE.GROUND Then Return 0

        For Each objLayer In a_CEngRef.StackupRef.LayersList
            Dim intLayer As Integer = objLayer.LayerNumber
            If a_ePinType = MConstants_MISC.ePADTYPE.SIGNAL Then
                If a_CEngRef.IsPlaneLayer(intLayer) OrElse a_CEngRef.IsMixedLayerProcessedAsPlane(intLayer) Then
                    a_CEngRef.Add_AntiPad(a_pntPad, MConstants_MISC.eSHAPE.ROUND, a_intNextSignalID, a_sngSignalPadSize + a_sngAntiPadAddition, intLayer)
                End If
                Dim blnOwnLayer As Boolean = intLayer = a_objStruct.SignalLayer1 OrElse (CStructuresMain.IsTypeOnlyBroadside(a_objStruct.Structure_MainType) AndAlso intLayer = a_objStruct.SignalLayer2)
                a_CEngRef.AddPad_Signal(If(blnOwnLayer, a_objStruct.Structure_ID, -1000 - a_objStruct.Structure_ID), a_intNextSignalID, a_pntPad, MConstants_MISC.eSHAPE.ROUND, a_sngSignalPadSize, intLayer)
            Else
                a_CEngRef.AddPad_Ground(New CCouponPad_Ground(a_intNextGroundID, a_pntPad, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(a_sngGroundPadSize, a_sngGroundPadSize), intLayer))
            End If
        Next
        Dim structHoleLayers As MConstants_MISC.structHOLELAYER_DATA = a_CEngRef.Get_DrillHole_StartEnd_Layer()
        a_CEngRef.AddHole(a_pntPad, a_sngViaHoleSize, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

        If a_ePinType = MConstants_MISC.ePADTYPE.SIGNAL Then
            a_intNextSignalID += 1
            Return a_sngSignalPadSize / 2
        End If
        a_intNextGroundID += 1
        Return a_sngGroundPadSize / 2
    End Function

    ''' <summary>
    ''' As in styles 2 and 3, regular structures are routed on signal layers (or mixed layers
    ''' processed as signal) and coplanar waveguides on mixed layers processed as planes. Elsewhere
    ''' only the pads are made.
    ''' </summary>
    Friend Shared Function IsRoutable(ByVal a_CEngRef As CCouponEngine, ByVal a_objStruct As CStructure) As Boolean
        Dim intLayer As Integer = a_objStruct.SignalLayer1
        If CStructuresMain.IsTypeAnyCoplanarWaveguide(a_objStruct.Structure_MainType) Then Return a_CEngRef.IsMixedLayerProcessedAsPlane(intLayer)
        Return a_CEngRef.IsSignalLayer(intLayer) OrElse a_CEngRef.IsMixedLayerProcessedAsSignal(intLayer)
    End Function

    ''' <summary>
    ''' Plane clearance along each coplanar waveguide trace, D1 either side of W1; 0 for the rest.
    ''' </summary>
    Friend Shared Function Get_AntiTraceWidth(ByVal a_objStruct As CStructure) As Single
        If Not CStructuresMain.IsTypeAnyCoplanarWaveguide(a_objStruct.Structure_MainType) Then Return 0
        Return a_objStruct.Structure_W1 + a_objStruct.Structure_D1 * 2
    End Function

    ''' <summary>
    ''' For a differential coplanar waveguide, clears the plane between and beside the pair along its
    ''' coupled run, centred on a_sngMidY.
    ''' </summary>
    Friend Shared Sub Add_Pair_Clearance(ByVal a_CEngRef As CCouponEngine, ByVal a_objStruct As CStructure, ByVal a_sngStartX As Single, ByVal a_sngEndX As Single, ByVal a_sngMidY As Single)
        If Not CStructuresMain.IsTypeAnyCoplanarWaveguide(a_objStruct.Structure_MainType) Then Return
        a_CEngRef.AddAntiTrace(New PointF(a_sngStartX, a_sngMidY), New PointF(a_sngEndX, a_sngMidY), a_objStruct.Structure_W1 * 2 + a_objStruct.Structure_S1 + a_objStruct.Structure_D1 * 2,
                               a_objStruct.SignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
    End Sub

    ''' <summary>
    ''' Adds a structure trace along the points; zero-length segments are left out. With a clearance
    ''' width above 0 every segment also gets an anti-trace of that width.
    ''' </summary>
    Friend Shared Sub Add_Trace_Path(ByVal a_CEngRef As CCouponEngine, ByVal a_intStructureID As Integer, ByVal a_pntPath() As PointF, ByVal a_sngW1 As Single, ByVal a_intLayer As Integer, ByVal a_sngAntiTraceWidth As Single)
        For k As Integer = 0 To a_pntPath.Length - 2
            If a_pntPath(k).Equals(a_pntPath(k + 1)) Then Continue For
            If a_sngAntiTraceWidth > 0 Then a_CEngRef.AddAntiTrace(a_pntPath(k), a_pntPath(k + 1), a_sngAntiTraceWidth, a_intLayer, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
            a_CEngRef.AddTrace(a_intStructureID, a_pntPath(k), a_pntPath(k + 1), a_sngW1, a_intLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        Next
    End Sub

    ''' <summary>
    ''' Writes the structure's impedance label (the SMA 2 wording) with its baseline starting at
    ''' a_pntOrigin: on the first layer when upper surface text is on, and mirrored on the last
    ''' layer when lower surface text is on.
    ''' </summary>
    Friend Shared Sub Add_ImpedanceLabels(ByVal a_CEngRef As CCouponEngine, ByVal a_intStructureIndex As Integer, ByVal a_pntOrigin As PointF,
                                          ByVal a_sngTextSize As Single, ByVal a_sngStrokeSize As Single, ByVal a_sngCharSpacing As Single)
        Dim objStruct As CStructure = a_CEngRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex)
        Dim strLabel As String = a_CEngRef.StyleEngine_SMA_02.GenerateImpedanceString(a_intStructureIndex, objStruct.SignalLayer1)
        If a_CEngRef.AllText_On_UpperSurfaceLayer_On Then
            GenerateImpedanceText(a_CEngRef, a_pntOrigin, strLabel, objStruct.Structure_ID, a_CEngRef.StackupRef.FirstLayerNumber, a_sngTextSize, a_sngStrokeSize, a_sngCharSpacing, False)
        End If
        If a_CEngRef.AllText_On_LowerSurfaceLayer_On Then
            GenerateImpedanceText(a_CEngRef, a_pntOrigin, strLabel, objStruct.Structure_ID, a_CEngRef.StackupRef.LastLayerNumber, a_sngTextSize, a_sngStrokeSize, a_sngCharSpacing, True)
        End If
    End Sub

    ''' <summary>
    ''' Writes a text in the coupon font, positive on signal layers and negative on planes. Reversed
    ''' text is mirrored so that it reads from the other side of the board.
    ''' </summary>
    Private Shared Sub GenerateImpedanceText(ByVal a_CEngRef As CCouponEngine, ByVal a_pntOrigin As PointF, ByVal a_strText As String, ByVal a_intStructureID As Integer, ByVal a_intLayer As Integer,
                                             ByVal a_sngTextSize As Single, ByVal a_sngStrokeSize As Single, ByVal a_sngCharSpacing As Single, ByVal a_blnReversed As Boolean)
        If a_blnReversed Then a_strText = StrReverse(a_strText)
        ' The font is drawn on a 25 unit grid.
        Dim sngSizeFactor As Single = a_sngTextSize / MConstants_MISC._intCHARACTER_RESOLUTION
        Dim arrAllLines As New ArrayList

        For intChar As Integer = 0 To a_strText.Length - 1
            Dim sngCharOffset As Single = (a_sngTextSize + a_sngCharSpacing) * intChar
            For Each objCharLine As CGerberCharFontLine In a_CEngRef.CouponFont.Generate_Lines_For_Character(a_strText.Substring(intChar, 1))
                Dim pntStart As PointF = objCharLine.StartPoint
                Dim pntEnd As PointF = objCharLine.EndPoint
                If a_blnReversed Then
                    pntStart.X = MConstants_MISC._intCHARACTER_RESOLUTION - 1 - pntStart.X
                    pntEnd.X = MConstants_MISC._intCHARACTER_RESOLUTION - 1 - pntEnd.X
                End If
                objCharLine.StartPoint = New PointF(pntStart.X * sngSizeFactor + a_pntOrigin.X + sngCharOffset, pntStart.Y * sngSizeFactor + a_pntOrigin.Y)
                objCharLine.EndPoint = New PointF(pntEnd.X * sngSizeFactor + a_pntOrigin.X + sngCharOffset, pntEnd.Y * sngSizeFactor + a_pntOrigin.Y)
                arrAllLines.Add(objCharLine)
            Next
        Next

        Dim eDrawMode As MConstants_MISC.eTEXT_DRAW_MODE = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        If a_CEngRef.IsPlaneLayer(a_intLayer) OrElse a_CEngRef.IsMixedLayerProcessedAsPlane(a_intLayer) Then eDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE

        a_CEngRef.AddGerberString_And_Lines(New CCouponGerberString(a_strText, a_CEngRef.GerberStringList.Count + 1, a_intStructureID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT,
                                                                    arrAllLines, a_sngStrokeSize, a_intLayer, eDrawMode))
    End Sub

    ''' <summary>
    ''' Sets the coupon size once the structures are placed: with auto width the computed width is
    ''' written back to the style's width setting, and a fixed width narrower than that is reported
    ''' as too short. Then adds the planes, outline and user text of a coupon centred on Y = 0, as
    ''' for styles 2 and 3, and copper thieving, and disables the incompatible structures.
    ''' </summary>
    Friend Shared Sub Finish_Coupon(ByVal a_CEngRef As CCouponEngine, ByVal a_sngLength As Single, ByRef a_sngWidth As Single, ByVal a_blnAutoWidth As Boolean, ByVal a_sngAutoWidth As Single, ByRef a_blnCouponTooShort As Boolean)
        If a_blnAutoWidth Then
            a_sngWidth = a_sngAutoWidth
        ElseIf a_sngWidth < a_sngAutoWidth Then
            a_blnCouponTooShort = True
        End If
        a_CEngRef.CouponSize = New SizeF(a_sngLength, a_sngWidth)

        a_CEngRef.StyleEngine_02_03.Generate_Plane_Layers()
        a_CEngRef.StyleEngine_02_03.Generate_Coupon_Outline()

        Dim sizeUserText As SizeF = a_CEngRef.GetGerberStringSize_UserDefinedText()
        Dim pntUserText As New PointF(a_CEngRef.CouponSize.Width / 2 - sizeUserText.Width / 2, a_CEngRef.CouponSize.Height / 2)
        If a_CEngRef.AllText_On_UpperSurfaceLayer_On Then a_CEngRef.Generate_User_Defined_Text_Top_Layer(pntUserText, -1)
        If a_CEngRef.AllText_On_LowerSurfaceLayer_On Then a_CEngRef.Generate_User_Defined_Text_Bottom_Layer(pntUserText, -1)

        If a_CEngRef.CopperThievingOn Then a_CEngRef.Generate_Copper_Thieving_For_Layers()

        a_CEngRef.Shell_Sort_AntiTraces_By_Layer(MConstants_MISC.eSORT_ORDER.ASCENDING)
        a_CEngRef.DisableStructuresOnIncompatibleList()
    End Sub

    ''' <summary>
    ''' Fills a_ErrorColl (cleared first) from the flags these styles raise.
    ''' </summary>
    Friend Shared Function Fill_ErrorList(ByVal a_ErrorColl As CCouponError_Collection, ByVal a_blnCouponTooShort As Boolean, ByVal a_blnViaHolesLargerThanSignalPads As Boolean, ByVal a_blnViaHolesLargerThanGroundPads As Boolean) As CCouponError_Collection
        a_ErrorColl.Clear()
        If a_blnCouponTooShort Then
            a_ErrorColl.Add(New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT")))
        End If
        If a_blnViaHolesLargerThanSignalPads Then
            a_ErrorColl.Add(New CCouponError(_locErrorStringResource.GetString("STR_ERR_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"), _locErrorStringResource.GetString("STR_SOL_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS")))
        End If
        If a_blnViaHolesLargerThanGroundPads Then
            a_ErrorColl.Add(New CCouponError(_locErrorStringResource.GetString("STR_ERR_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"), _locErrorStringResource.GetString("STR_SOL_006_VIA_HOLES_LARGER_THAN_GROUND_PADS")))
        End If
        Return a_ErrorColl
    End Function

#End Region

#Region "Auto width, errors and incompatible structures"

    ''' <summary>
    ''' Twice the farthest reach from the centre line plus room for the user text, as in styles 2
    ''' and 3.
    ''' </summary>
    Public Function Get_AutoWidth_Size() As Single
        Return _CEngineRef.STYLE4_MaxVerticalDistanceUsed * 2 + _CEngineRef.UserCouponTextSize * 4
    End Function

    ''' <summary>
    ''' Reports the flags set by the last Generate. Every call returns the same collection.
    ''' </summary>
    Public Function CheckForErrors() As CCouponError_Collection
        Return Fill_ErrorList(_ErrorColl, _blnCouponTooShort, _blnViaHolesLargerThanSignalPads, _blnViaHolesLargerThanGroundPads)
    End Function

    ''' <summary>
    ''' Coplanar strips are the only structures this style rejects, as in styles 2 and 3.
    ''' </summary>
    Public Function GetListOfIncompatibleStructures() As List(Of CUnGeneratedStructure)
        Return _CEngineRef.StyleEngine_02_03.GetListOfIncompatibleStructures()
    End Function

#End Region

End Class
