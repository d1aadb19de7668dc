Imports System.Drawing
Imports ControlledImpedanceStructures

''' <summary>
''' Style SMA 1: an SMA connector footprint at both ends of every trace, the connectors side by side
''' along the coupon centre line from STYLE_SMA1_PadToEdgeOffset in from each edge. Each trace
''' leaves its left connector across the coupon, turns along it in its own lane with 45 degree
''' corners (STYLE_SMA1_AngledTraceDistance) and comes back to the mirrored connector at the right.
''' The first lane lies STYLE_SMA1_AdditionalStructureYOffset plus STYLE_SMA1_SpaceBetweenStructures
''' from the connector row and the next ones STYLE_SMA1_SpaceBetweenStructures further out, as in
''' styles 2 and 3. Structures take turns above and below the row, the innermost connectors taking
''' the nearest lanes, so the traces nest without crossing. With intermediate signal pads
''' neighbouring connectors share the ground pads between them.
''' </summary>
Public NotInheritable Class CStyleEngine_Style_SMA_01

#Region "Members"
    ' Reference to the controlled impedance coupon engine project
    Private ReadOnly _CEngineRef As CCouponEngine

    Private _blnCouponTooShort As Boolean = False
    Private _blnViaHolesLargerThanSignalPads As Boolean = False
    Private _blnViaHolesLargerThanGroundPads As Boolean = False

    ' Connector layout of the coupon being generated. Column 0 is the outermost connector at each
    ' end.
    Private _intConnectors As Integer
    Private _sngConnectorPitch As Single

    ' Pad IDs run on from one connector to the next. A pad keeps its ID on every layer.
    Private _intNextSignalID As Integer
    Private _intNextGroundID As Integer

    Private ReadOnly _ErrorColl As New CCouponError_Collection
#End Region

#Region "Common"

    Public Sub New(ByRef a_CEngRef As CCouponEngine)
        Me._CEngineRef = a_CEngRef
    End Sub

    Public Sub Generate()
        _blnCouponTooShort = False
        _intNextSignalID = 1
        _intNextGroundID = 1

        _CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_SMA_1
        _CEngineRef.SetTotalNumberOfSignalPads_Style_SMA1()
        _CEngineRef.STYLE_SMA1_MaxVerticalDistanceUsed = 0

        _CEngineRef.Probe.Generate_SMA_ProbeFootprint()
        ' Neighbouring connectors are one ground pin spread apart (0.2") and share the grounds
        ' between them; without intermediate pads they stand twice as far apart.
        _sngConnectorPitch = CStyleEngine_Style_04.Get_Footprint_XSpread(_CEngineRef, _CEngineRef.Probe.ProbeFootPrintArray_SMA)
        If Not _CEngineRef.STYLE_SMA1_Intermediate_Signal_Pads Then _sngConnectorPitch *= 2

        ' One connector at each end per single-ended structure, two per differential or broadside one.
        Dim lstStructures As List(Of Integer) = CStyleEngine_Style_04.Get_Structures_To_Generate(_CEngineRef)
        _intConnectors = 0
        For Each i As Integer In lstStructures
            _intConnectors += If(CStructuresMain.IsTypeAnySingleEnded(_CEngineRef.ImpStructuresRef.StructuresUsedList(i).Structure_MainType), 1, 2)
        Next

        ' Lane distance used so far above (0) and below (1) the connector row.
        Dim sngLaneUsed() As Single = {_CEngineRef.STYLE_SMA1_AdditionalStructureYOffset, _CEngineRef.STYLE_SMA1_AdditionalStructureYOffset}
        Dim intColumn As Integer = _intConnectors - 1
        For k As Integer = 0 To lstStructures.Count - 1
            intColumn = Add_Structure(lstStructures(k), intColumn, If(k Mod 2 = 0, 1, -1), sngLaneUsed(k Mod 2))
        Next

        ' The innermost connectors of the two ends must not meet.
        If _intConnectors > 0 AndAlso Get_ConnectorX(_intConnectors - 1, -1) - Get_ConnectorX(_intConnectors - 1, 1) < _sngConnectorPitch Then _blnCouponTooShort = True

        CStyleEngine_Style_04.Finish_Coupon(_CEngineRef, _CEngineRef.STYLE_SMA1_Coupon_Length, _CEngineRef.STYLE_SMA1_Coupon_Width, _CEngineRef.STYLE_SMA1_Coupon_AutoWidth, Get_AutoWidth_Size(), _blnCouponTooShort)
        _blnViaHolesLargerThanSignalPads = _CEngineRef.STYLE_SMA1_Via_Hole_Size > _CEngineRef.STYLE_SMA1_Signal_Pad_Size
        _blnViaHolesLargerThanGroundPads = _CEngineRef.STYLE_SMA1_Via_Hole_Size > _CEngineRef.STYLE_SMA1_Ground_Pad_Size
    End Sub

#End Region

#Region "Structures"

    ''' <summary>
    ''' X of a connector: a_intDirection is 1 for the left end and -1 for the right end.
    ''' </summary>
    Private Function Get_ConnectorX(ByVal a_intColumn As Integer, ByVal a_intDirection As Integer) As Single
        If a_intDirection = 1 Then Return _CEngineRef.STYLE_SMA1_PadToEdgeOffset + a_intColumn * _sngConnectorPitch
        Return _CEngineRef.STYLE_SMA1_Coupon_Length - _CEngineRef.STYLE_SMA1_PadToEdgeOffset - a_intColumn * _sngConnectorPitch
    End Function

    ''' <summary>
    ''' Adds the connectors, traces and impedance label of one structure on side a_intSide (1 above
    ''' the connector row, -1 below). Its first trace takes connector column a_intColumn and the next
    ''' lane; a pair's second trace takes the next column out and the lane beyond, W1 + S1 further
    ''' (O1 for broadside pairs, whose second trace is on SignalLayer2). Returns the next free column.
    ''' </summary>
    Private Function Add_Structure(ByVal a_intStructureIndex As Integer, ByVal a_intColumn As Integer, ByVal a_intSide As Integer, ByRef a_sngLaneUsed As Single) As Integer
        Dim objStruct As CStructure = _CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex)
        Dim blnSingleEnded As Boolean = CStructuresMain.IsTypeAnySingleEnded(objStruct.Structure_MainType)
        Dim blnBroadside As Boolean = CStructuresMain.IsTypeOnlyBroadside(objStruct.Structure_MainType)
        Dim sngW1 As Single = objStruct.Structure_W1
        Dim sngDragBack As Single = _CEngineRef.GetAngledTraceDragBackDistance(_CEngineRef.STYLE_SMA1_AngledTraceDistance)

        a_sngLaneUsed += _CEngineRef.STYLE_SMA1_SpaceBetweenStructures
        Dim sngLanes() As Single = {a_sngLaneUsed + sngW1 / 2, a_sngLaneUsed + sngW1 / 2 + If(blnBroadside, objStruct.Structure_O1, sngW1 + objStruct.Structure_S1)}
        Dim intTraces As Integer = If(blnSingleEnded, 1, 2)
        a_sngLaneUsed = sngLanes(intTraces - 1) + sngW1 / 2

        For t As Integer = 0 To intTraces - 1
            Dim pntLeft As PointF = Add_Connector(objStruct, a_intColumn - t, 1)
            Dim pntRight As PointF = Add_Connector(objStruct, a_intColumn - t, -1)
            Dim sngLaneY As Single = a_intSide * sngLanes(t)
            Dim sngTurnY As Single = sngLaneY - a_intSide * sngDragBack
            If CStyleEngine_Style_04.IsRoutable(_CEngineRef, objStruct) Then
                CStyleEngine_Style_04.Add_Trace_Path(_CEngineRef, objStruct.Structure_ID,
                                                     {pntLeft, New PointF(pntLeft.X, sngTurnY), New PointF(pntLeft.X + sngDragBack, sngLaneY), New PointF(pntRight.X - sngDragBack, sngLaneY), New PointF(pntRight.X, sngTurnY), pntRight},
                                                     sngW1, If(t = 1 AndAlso blnBroadside, objStruct.SignalLayer2, objStruct.SignalLayer1), CStyleEngine_Style_04.Get_AntiTraceWidth(objStruct))
            End If
            UpdateVerticalSpaceUsed(sngLaneY, sngW1 / 2)
        Next
        If Not blnSingleEnded AndAlso CStyleEngine_Style_04.IsRoutable(_CEngineRef, objStruct) Then
            ' Along the inner trace's run, which is the shorter one.
            CStyleEngine_Style_04.Add_Pair_Clearance(_CEngineRef, objStruct, Get_ConnectorX(a_intColumn, 1) + sngDragBack, Get_ConnectorX(a_intColumn, -1) - sngDragBack, a_intSide * (sngLanes(0) + sngLanes(1)) / 2)
        End If

        ' The label runs just outside the structure's outer lane, starting one connector pitch
        ' inside the innermost left connector, clear of every trace leg.
        Dim sngTextSize As Single = _CEngineRef.STYLE_SMA1_ImpedanceTextSize
        Dim sngLabelY As Single = If(a_intSide = 1, a_sngLaneUsed + sngTextSize / 2, -(a_sngLaneUsed + sngTextSize * 1.5F))
        CStyleEngine_Style_04.Add_ImpedanceLabels(_CEngineRef, a_intStructureIndex, New PointF(Get_ConnectorX(_intConnectors - 1, 1) + _sngConnectorPitch, sngLabelY),
                                                  sngTextSize, _CEngineRef.STYLE_SMA1_ImpedanceTextStrokeSize, _CEngineRef.STYLE_SMA1_ImpedanceTextAdditionalCharSpacing)
        UpdateVerticalSpaceUsed(sngLabelY + sngTextSize / 2, sngTextSize / 2)

        Return a_intColumn - intTraces
    End Function

    ''' <summary>
    ''' Places one SMA footprint in connector column a_intColumn at one end and returns its signal
    ''' pad centre. With intermediate signal pads only the innermost connector adds the grounds on
    ''' its inner side; the others take those from their inner neighbour.
    ''' </summary>
    Private Function Add_Connector(ByVal a_objStruct As CStructure, ByVal a_intColumn As Integer, ByVal a_intDirection As Integer) As PointF
        Dim sngX As Single = Get_ConnectorX(a_intColumn, a_intDirection)
        Dim pntSignal As New PointF(sngX, 0)

        For Each objPin In _CEngineRef.Probe.ProbeFootPrintArray_SMA
            If objPin.Type = MConstants_MISC.ePADTYPE.GROUND AndAlso _CEngineRef.STYLE_SMA1_Intermediate_Signal_Pads AndAlso a_intColumn < _intConnectors - 1 AndAlso objPin.Position.X > 0 Then Continue For
            Dim pntPad As New PointF(sngX + a_intDirection * _CEngineRef.Convert_Default_Inch_To_CurrentUnits(objPin.Position.X), _CEngineRef.Convert_Default_Inch_To_CurrentUnits(objPin.Position.Y))
            UpdateVerticalSpaceUsed(pntPad.Y, CStyleEngine_Style_04.Add_Pin(_CEngineRef, a_objStruct, objPin.Type, pntPad, _intNextSignalID, _intNextGroundID,
                                                                            _CEngineRef.STYLE_SMA1_Signal_Pad_Size, _CEngineRef.STYLE_SMA1_Ground_Pad_Size, _CEngineRef.STYLE_SMA1_Anti_Pad_Addition_Size, _CEngineRef.STYLE_SMA1_Via_Hole_Size))
            If objPin.Type = MConstants_MISC.ePADTYPE.SIGNAL Then pntSignal = pntPad
        Next

        Return pntSignal
    End Function

    ''' <summary>
    ''' Records the farthest reach from the coupon centre line (Y = 0).
    ''' </summary>
    Private Sub UpdateVerticalSpaceUsed(ByVal a_sngY As Single, ByVal a_sngHalfSize As Single)
        Dim sngUsed As Single = System.Math.Abs(a_sngY) + a_sngHalfSize
        If sngUsed > _CEngineRef.STYLE_SMA1_MaxVerticalDistanceUsed Then _CEngineRef.STYLE_SMA1_MaxVerticalDistanceUsed = sngUsed
    End Sub

#End Region

#Region "Auto width, errors and incompatible structures"

    ''' <summary>
    ''' Twice the farthest reach from the centre line plus room for the user text, as in styles 2
    ''' and 3.
    ''' </summary>
    Public Function Get_AutoWidth_Size() As Single
        Return _CEngineRef.STYLE_SMA1_MaxVerticalDistanceUsed * 2 + _CEngineRef.UserCouponTextSize * 4
    End Function

    ''' <summary>
    ''' Reports the flags set by the last Generate. Every call returns the same collection.
    ''' </summary>
    Public Function CheckForErrors() As CCouponError_Collection
        Return CStyleEngine_Style_04.Fill_ErrorList(_ErrorColl, _blnCouponTooShort, _blnViaHolesLargerThanSignalPads, _blnViaHolesLargerThanGroundPads)
    End Function

    ''' <summary>
    ''' Coplanar strips are the only structures this style rejects, as in styles 2, 3 and SMA 2.
    ''' </summary>
    Public Function GetListOfIncompatibleStructures() As List(Of CUnGeneratedStructure)
        Return _CEngineRef.StyleEngine_02_03.GetListOfIncompatibleStructures()
    End Function

#End Region

End Class
