' Answers layer-type questions against the stackup, sizes the signal-pad count for each coupon
' style, converts units, works out X offsets for angled differential traces, and paints the coupon
' for the layer on view. The layer checks each scan StackupRef.LayersList and decide from the
' first layer carrying the requested number. The keep-out overlay uses those checks to gather the
' layer on view plus the signal layers before it in the stackup, stopping at the nearest plane.
' Draw calls the per-element painters in a fixed order, so each later element is painted over the
' earlier ones.
Option Strict Off
Option Explicit On

Imports System.Text
Imports System.Drawing
Imports System.Collections.Generic
Imports ControlledImpedanceStructures


Partial Public Class CCouponEngine

    ''' <summary>
    ''' Sets the highlight on every signal pad, trace and Gerber string whose StructureID matches
    ''' and clears it on all the others, so one call leaves at most one structure highlighted; an ID
    ''' that matches nothing clears every highlight.
    ''' </summary>
    Public Sub HighlightStructure(ByVal structureID As Integer)

        For intCount = 0 To _SignalPadList.Count - 1
            If _SignalPadList(intCount).StructureID = structureID Then
                _SignalPadList(intCount).Highlight_Pad(True)
            Else
                _SignalPadList(intCount).Highlight_Pad(False)
            End If
        Next

        For intCount = 0 To _TraceList.Count - 1
            If _TraceList(intCount).StructureID = structureID Then
                _TraceList(intCount).Highlight_Trace(True)
            Else
                _TraceList(intCount).Highlight_Trace(False)
            End If
        Next

        For intCount = 0 To _GerberStringsList.Count - 1
            If _GerberStringsList(intCount).StructureID = structureID Then
                _GerberStringsList(intCount).Highlight_Text(True)
            Else
                _GerberStringsList(intCount).Highlight_Text(False)
            End If
        Next

    End Sub

    Public Sub MouseOverPad(ByVal pntMousePosition As PointF, ByVal pintlayer As Integer)

        For intCount = 0 To SignalPadList.Count - 1
            ' AndAlso evaluates the PadLayer test first, so Region.IsVisible is only asked about
            ' pads on the requested layer; each loop stops at the first pad whose region contains
            ' the point.
            If SignalPadList(intCount).PadLayer = pintlayer AndAlso SignalPadList(intCount).Region.IsVisible(pntMousePosition) Then
                Exit For
            End If
        Next

        For intCount = 0 To GroundPadList.Count - 1
            If GroundPadList(intCount).PadLayer = pintlayer AndAlso GroundPadList(intCount).Region.IsVisible(pntMousePosition) Then
                Exit For
            End If
        Next

    End Sub

    ''' <summary>
    ''' Only the first stackup layer with this number is examined: if it is not MIXED with
    ''' ProcessAsPlane, the loop exits and False is returned, as it also is when no layer has the
    ''' number.
    ''' </summary>
    Public Function IsMixedLayerProcessedAsPlane(ByRef intLayerNumber As Integer) As Boolean

        For Each objLayer As StackLayerData.CLayer In StackupRef.LayersList
            If objLayer.LayerNumber = intLayerNumber Then
                If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED AndAlso objLayer.MixedLayerProcessing = StackLayerData.CConstants.eMixedLayerProcessing.ProcessAsPlane Then
                    Return True
                Else
                    Exit For
                End If
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Same first-match scan as above, but checking only that the layer type is MIXED, whatever its
    ''' processing mode.
    ''' </summary>
    Public Function IsMixedlayer(ByRef intLayerNumber As Integer) As Boolean

        For Each objLayer As StackLayerData.CLayer In StackupRef.LayersList
            If objLayer.LayerNumber = intLayerNumber Then
                If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED Then
                    Return True
                Else
                    Exit For
                End If
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Mirror of IsMixedLayerProcessedAsPlane for the ProcessAsSignal mode; a MIXED layer with any
    ''' other processing mode gives False.
    ''' </summary>
    Public Function IsMixedLayerProcessedAsSignal(ByRef intLayerNumber As Integer) As Boolean

        For Each objLayer As StackLayerData.CLayer In StackupRef.LayersList
            If objLayer.LayerNumber = intLayerNumber Then
                If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED AndAlso objLayer.MixedLayerProcessing = StackLayerData.CConstants.eMixedLayerProcessing.ProcessAsSignal Then
                    Return True
                Else
                    Exit For
                End If
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' A MIXED layer gives False here even when it is processed as a signal, so callers that want
    ''' both test IsMixedLayerProcessedAsSignal as well.
    ''' </summary>
    Public Function IsSignalLayer(ByVal intlayerNumber As Integer) As Boolean

        For Each objLayer As StackLayerData.CLayer In StackupRef.LayersList
            If objLayer.LayerNumber = intlayerNumber Then
                If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL Then
                    Return True
                Else
                    Exit For
                End If
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Pure PLANE layers only; a MIXED layer processed as a plane is reported by
    ''' IsMixedLayerProcessedAsPlane, not here.
    ''' </summary>
    Public Function IsPlaneLayer(ByVal a_intLayerNumber As Integer) As Boolean

        For Each objLayer As StackLayerData.CLayer In StackupRef.LayersList
            If objLayer.LayerNumber = a_intLayerNumber Then
                If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE Then
                    Return True
                Else
                    Exit For
                End If
            End If
        Next

        Return False

    End Function

    ''' <summary>
    ''' Counts pads for the structures marked ToBeGenerated: one per single-ended type and two per
    ''' differential or broadside type. Without the placement pattern, the count is rounded up to
    ''' even, increased by two and doubled: 3 single-ended plus 1 differential gives 5, then 6, then
    ''' 8, then 16.
    ''' </summary>
    Public Sub SetTotalNumberOfSignalPads_Style2_3()

        Dim intTotalPads As Integer = 0
        Dim intDiffPads As Integer
        Dim intSinglePads As Integer
        Dim intMaxPads As Integer

        If Not STYLE2_3_StructurePlacementPattern Then
            For intCount = 0 To _impStructuresRef.StructuresUsedList.Count - 1
                If _impStructuresRef.StructuresUsedList(intCount).ToBeGenerated Then
                    Dim eMainType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = _impStructuresRef.StructuresUsedList(intCount).Structure_MainType
                    If CStructuresMain.IsTypeAnySingleEnded(eMainType) Then
                        intTotalPads += 1
                    ElseIf CStructuresMain.IsTypeAnyDifferential(eMainType) OrElse CStructuresMain.IsTypeOnlyBroadside(eMainType) Then
                        intTotalPads += 2
                    Else
                        ' An unrecognised structure type shows one message box per structure, adds
                        ' no pads and lets the count continue with the next structure.
                        MsgBox(_locStringResource.GetString("STR_UNKNOWN_STRUCTURE_FOUND"), MsgBoxStyle.OkOnly)
                    End If
                End If
            Next

            If intTotalPads Mod 2 > 0 Then
                intTotalPads += 1
            End If
            intTotalPads += 2
            intTotalPads *= 2
        Else
            ' With the placement pattern, single-ended and differential pads are tallied
            ' separately, because only the larger group sets the size.
            intDiffPads = 0
            intSinglePads = 0
            For intCount = 0 To _impStructuresRef.StructuresUsedList.Count - 1
                If _impStructuresRef.StructuresUsedList(intCount).ToBeGenerated Then
                    Dim eMainType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = _impStructuresRef.StructuresUsedList(intCount).Structure_MainType
                    If CStructuresMain.IsTypeAnySingleEnded(eMainType) Then
                        intSinglePads += 1
                    ElseIf CStructuresMain.IsTypeAnyDifferential(eMainType) OrElse CStructuresMain.IsTypeOnlyBroadside(eMainType) Then
                        intDiffPads += 2
                    Else
                        MsgBox(_locStringResource.GetString("STR_UNKNOWN_STRUCTURE_FOUND"), MsgBoxStyle.OkOnly)
                    End If
                End If
            Next

            ' Ties take the differential count, which equals the single-ended count anyway; e.g. 3
            ' single-ended and 2 differential structures give 3 against 4, so 4 is used.
            If intDiffPads >= intSinglePads Then
                intMaxPads = intDiffPads
            ElseIf intSinglePads >= intDiffPads Then
                intMaxPads = intSinglePads
            End If

            ' The larger tally is doubled, increased by two and doubled again: 4 gives 8, then 10,
            ' then 20.
            intTotalPads = intMaxPads * 2
            If intTotalPads Mod 2 > 0 Then
                intTotalPads += 1
            End If
            intTotalPads += 2
            intTotalPads *= 2
        End If

        TotalNumberOfSignalPads = intTotalPads

    End Sub

    ''' <summary>
    ''' Same per-structure tally as Style2_3 but with no rounding and no extra two, only doubled: 3
    ''' single-ended plus 1 differential gives 5, then 10.
    ''' </summary>
    Public Sub SetTotalNumberOfSignalPads_Style4()

        Dim intTotalPads As Integer = 0

        For intCount = 0 To _impStructuresRef.StructuresUsedList.Count - 1
            If _impStructuresRef.StructuresUsedList(intCount).ToBeGenerated Then
                Dim eMainType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = _impStructuresRef.StructuresUsedList(intCount).Structure_MainType
                If CStructuresMain.IsTypeAnySingleEnded(eMainType) Then
                    intTotalPads += 1
                ElseIf CStructuresMain.IsTypeAnyDifferential(eMainType) OrElse CStructuresMain.IsTypeOnlyBroadside(eMainType) Then
                    intTotalPads += 2
                Else
                    MsgBox(_locStringResource.GetString("STR_UNKNOWN_STRUCTURE_FOUND"), MsgBoxStyle.OkOnly)
                End If
            End If
        Next

        intTotalPads *= 2
        TotalNumberOfSignalPads = intTotalPads

    End Sub

    ''' <summary>
    ''' Uses the same arithmetic as Style4: one pad per single-ended structure and two per
    ''' differential or broadside structure, doubled.
    ''' </summary>
    Public Sub SetTotalNumberOfSignalPads_Style_SMA1()

        Dim intTotalPads As Integer = 0

        For intCount = 0 To _impStructuresRef.StructuresUsedList.Count - 1
            If _impStructuresRef.StructuresUsedList(intCount).ToBeGenerated Then
                Dim eMainType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = _impStructuresRef.StructuresUsedList(intCount).Structure_MainType
                If CStructuresMain.IsTypeAnySingleEnded(eMainType) Then
                    intTotalPads += 1
                ElseIf CStructuresMain.IsTypeAnyDifferential(eMainType) OrElse CStructuresMain.IsTypeOnlyBroadside(eMainType) Then
                    intTotalPads += 2
                Else
                    MsgBox(_locStringResource.GetString("STR_UNKNOWN_STRUCTURE_FOUND"), MsgBoxStyle.OkOnly)
                End If
            End If
        Next

        intTotalPads *= 2
        TotalNumberOfSignalPads = intTotalPads

    End Sub

    ''' <summary>
    ''' Resolves the factor for the engine's current Units setting.
    ''' </summary>
    Public Function GetCurrentUnitsConversionFactor() As Single
        Return GetUnitsConversionFactor(Units)
    End Function

    Public Function GetUnitsConversionFactor(ByVal peUnits As Metrics.CUnits.eUNITS) As Single

        Dim sngFactor As Single = 1.0F

        ' Factors are units per inch, the multiplier the inch-based sizes are scaled by: 25400
        ' microns, 1 inch, 1000 mils, 25.4 mm. UNKNOWN and any unlisted value fall back to 1, which
        ' treats them as inches.
        Select Case peUnits
            Case Metrics.CUnits.eUNITS.MICRONS
                sngFactor = 25400.0F
            Case Metrics.CUnits.eUNITS.INCH
                sngFactor = 1.0F
            Case Metrics.CUnits.eUNITS.MILS
                sngFactor = 1000.0F
            Case Metrics.CUnits.eUNITS.MM
                sngFactor = 25.4F
            Case Metrics.CUnits.eUNITS.UNKNOWN
                sngFactor = 1.0F
            Case Else
                Dim strClassName As String = Me.GetType().Name
                Dim strMethodName As String = Reflection.MethodBase.GetCurrentMethod().Name
                sngFactor = 1.0F
        End Select

        Return sngFactor

    End Function

    ''' <summary>
    ''' Pad order does not matter and Y is ignored. The result is half the pads' X gap less (S1 +
    ''' W1) / 2, measured from the smaller X: pads at 0 and 100 with S1 = 20 and W1 = 10 give 50 -
    ''' 10 - 5 = 35.
    ''' </summary>
    Public Function GetSquareDistanceFromS1(ByVal pntPad1 As PointF, ByVal pntPad2 As PointF, ByVal sngS1 As Single, ByVal sngW1 As Single) As Single

        Dim sngMaxX As Single
        Dim sngMinX As Single

        If pntPad1.X > pntPad2.X Then
            sngMaxX = pntPad1.X
            sngMinX = pntPad2.X
        Else
            sngMaxX = pntPad2.X
            sngMinX = pntPad1.X
        End If

        Dim sngDelta As Single = sngMaxX - sngMinX
        Dim sngMidX As Single = sngMinX + sngDelta / 2.0F
        Dim sngHalfS1 As Single = sngS1 / 2.0F
        Dim sngHalfW1 As Single = sngW1 / 2.0F

        Return sngMidX - sngHalfS1 - sngHalfW1 - sngMinX

    End Function

    ''' <summary>
    ''' Half the pads' X gap less half of O1, measured from the smaller X: pads at 0 and 100 with O1
    ''' = 30 give 50 - 15 = 35.
    ''' </summary>
    Public Function GetSquareDistanceFromO1(ByVal pntPad1 As PointF, ByVal pntPad2 As PointF, ByVal sngO1 As Single) As Single

        Dim sngMaxX As Single
        Dim sngMinX As Single

        If pntPad1.X > pntPad2.X Then
            sngMaxX = pntPad1.X
            sngMinX = pntPad2.X
        Else
            sngMaxX = pntPad2.X
            sngMinX = pntPad1.X
        End If

        Dim sngDelta As Single = sngMaxX - sngMinX
        Dim sngMidX As Single = sngMinX + sngDelta / 2.0F
        Dim sngHalfO1 As Single = sngO1 / 2.0F

        Return sngMidX - sngHalfO1 - sngMinX

    End Function

    ''' <summary>
    ''' Solves a triangle through CTrig2 with a 22.5-degree angle A and returns side A. The adjacent
    ''' side is (S1 + W1) / 2 when S1 is positive and O1 when S1 is zero.
    ''' </summary>
    Public Function Get_Diff_Mid_Delta_Point(ByVal sngS1 As Single, ByVal sngW1 As Single, ByVal sngO1 As Single) As Single

        Dim sngAngle As Single = 22.5F
        Dim sngAdjSide As Single
        Dim objTrig As New CTrig2()

        If sngS1 > 0.0F Then
            sngAdjSide = sngS1 / 2.0F + sngW1 / 2.0F
            objTrig.Calc_Triangle_With_AngleA_AdjSideB(sngAngle, sngAdjSide)
        ElseIf sngS1 = 0.0F Then
            sngAdjSide = sngO1
            objTrig.Calc_Triangle_With_AngleA_AdjSideB(sngAngle, sngAdjSide)
        End If

        Return objTrig.Get_SideA

    End Function

    ''' <summary>
    ''' Same triangle as Get_Diff_Mid_Delta_Point, but with an adjacent side of the full S1 + W1
    ''' when S1 is positive, twice the mid-point value's side. O1 is used unchanged in both
    ''' functions when S1 is zero.
    ''' </summary>
    Public Function Get_Diff_Second_Trace_Delta_Point(ByVal sngS1 As Single, ByVal sngW1 As Single, ByVal sngO1 As Single) As Single

        Dim sngAngle As Single = 22.5F
        Dim objTrig As New CTrig2()
        Dim sngAdjSide As Single

        If sngS1 > 0.0F Then
            sngAdjSide = sngS1 + sngW1
        ElseIf sngS1 = 0.0F Then
            sngAdjSide = sngO1
        End If

        objTrig.Calc_Triangle_With_AngleA_AdjSideB(sngAngle, sngAdjSide)

        Return objTrig.Get_SideA

    End Function

    ''' <summary>
    ''' Multiplies by sin 45°, about 0.7071, so a trace distance of 100 gives about 70.71.
    ''' </summary>
    Public Function GetAngledTraceDragBackDistance(ByVal TraceDistance As Single) As Single

        Return CSng(TraceDistance * Math.Sin(ToRadian(45.0F)))

    End Function

    ''' <summary>
    ''' Paint order sets the stacking: the outline and planes go first as the background, and the
    ''' keep-out overlay goes last so it shades everything drawn before it.
    ''' </summary>
    Public Sub Draw(ByVal pintCurrentLayerOnView As Integer, ByRef pgfx As Graphics)

        DrawCouponOutline(pgfx)
        DrawPlanes(pintCurrentLayerOnView, pgfx)
        DrawGroundContactPads(pintCurrentLayerOnView, pgfx)
        DrawGroundContactTraces(pintCurrentLayerOnView, pgfx)
        DrawAntiPads(pintCurrentLayerOnView, pgfx)
        DrawAntiTraces(pintCurrentLayerOnView, pgfx)
        DrawTraces(pintCurrentLayerOnView, pgfx)
        DrawCrossHairs(pintCurrentLayerOnView, pgfx)
        DrawSignalPads(pintCurrentLayerOnView, pgfx)
        DrawGroundPads(pintCurrentLayerOnView, pgfx)
        DrawCoplanarGroundPads(pintCurrentLayerOnView, pgfx)
        DrawHoles(pintCurrentLayerOnView, pgfx)

        If Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE1M Then
            DrawThievingPads_New(pintCurrentLayerOnView, pgfx)
        Else
            DrawThievingPads_New(pintCurrentLayerOnView, pgfx)
        End If

        DrawGerberStrings(pintCurrentLayerOnView, pgfx)
        DrawCopperThieving_KeepOut_Regions(pintCurrentLayerOnView, pgfx, CopperThieving_Exclusion_Overlay_DrawMode)

    End Sub

    ''' <summary>
    ''' Draws only when the layer on view is a signal layer or a mixed layer processed as signal;
    ''' for any other layer this does nothing.
    ''' </summary>
    Public Sub DrawCopperThieving_KeepOut_Regions(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics, ByVal intMode As Integer)

        Dim intFirstLayer As Integer = StackupRef.FirstLayerNumber()
        Dim intLastLayer As Integer = StackupRef.LastLayerNumber()

        If IsSignalLayer(a_CurrentLayerOnView) OrElse IsMixedLayerProcessedAsSignal(a_CurrentLayerOnView) Then

            ' Individual_Bitmaps draws each region with its own Draw call. Combined_Bitmap merges
            ' them first. No other mode value draws anything. Under Mono, libgdiplus cannot merge
            ' the polygon keep-outs of a full-length coupon, so Combined_Bitmap draws as
            ' Individual_Bitmaps there.
            If intMode = MConstants_MISC.eCu_Thieving_Exclusion_Zone_Draw_Modes.Combined_Bitmap AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then intMode = MConstants_MISC.eCu_Thieving_Exclusion_Zone_Draw_Modes.Individual_Bitmaps
            If intMode = MConstants_MISC.eCu_Thieving_Exclusion_Zone_Draw_Modes.Individual_Bitmaps Then
                ' Regions come from the layer on view plus the signal layers before it in the
                ' stackup up to the nearest plane, so keep-outs from those layers show here too.
                Dim arrLayers As ArrayList = Get_CopperThieving_Previous_Layers_To_Be_Applied_To_Current_Layer(a_CurrentLayerOnView)
                Dim lstRegions As List(Of CCouponCopperThieving_Keepout) = Get_CopperThieving_Drawing_Regions_For_Layers(arrLayers)

                ' Nothing is drawn unless copper thieving is on and the exclusion overlay is
                ' enabled.
                If CopperThievingOn AndAlso CopperThievingDisplay_Exclusion_Overlay Then
                    For intCount = 0 To lstRegions.Count - 1
                        ' On inner layers, user-text and impedance-text areas are drawn only when
                        ' STYLE2_3_ShowImpedanceTextOnInnerLayers is set; the first and last
                        ' layers always get every region.
                        If a_CurrentLayerOnView <> intFirstLayer AndAlso a_CurrentLayerOnView <> intLastLayer Then
                            If STYLE2_3_ShowImpedanceTextOnInnerLayers Then
                                lstRegions(intCount).Draw(a_gfx, CopperThievingExclusion_Overlay_Opacity)
                            ElseIf lstRegions(intCount).RegionType <> MConstants_MISC.eREGIONTYPE.USERTEXTAREA AndAlso lstRegions(intCount).RegionType <> MConstants_MISC.eREGIONTYPE.IMPEDANCETEXTAREA Then
                                lstRegions(intCount).Draw(a_gfx, CopperThievingExclusion_Overlay_Opacity)
                            End If
                        Else
                            lstRegions(intCount).Draw(a_gfx, CopperThievingExclusion_Overlay_Opacity)
                        End If
                    Next
                End If
            End If

            If intMode = MConstants_MISC.eCu_Thieving_Exclusion_Zone_Draw_Modes.Combined_Bitmap Then
                Dim arrLayers As ArrayList = Get_CopperThieving_Previous_Layers_To_Be_Applied_To_Current_Layer(a_CurrentLayerOnView)
                Dim lstRegions As List(Of CCouponCopperThieving_Keepout) = Get_CopperThieving_Drawing_Regions_For_Layers(arrLayers)
                ' A new Region is infinite, so MakeEmpty is required before the unions; without it
                ' the fill would cover the whole drawing surface.
                Dim rgnCombined As New Region()
                rgnCombined.MakeEmpty()
                Dim intAlpha As Integer

                ' When the overlay is disabled the region stays empty, so the fill below paints
                ' nothing.
                If CopperThievingOn AndAlso CopperThievingDisplay_Exclusion_Overlay Then
                    For intCount = 0 To lstRegions.Count - 1
                        If a_CurrentLayerOnView <> intFirstLayer AndAlso a_CurrentLayerOnView <> intLastLayer Then
                            If STYLE2_3_ShowImpedanceTextOnInnerLayers Then
                                rgnCombined.Union(lstRegions(intCount).KeepOutRegion_Drawing)
                            ElseIf lstRegions(intCount).RegionType <> MConstants_MISC.eREGIONTYPE.USERTEXTAREA AndAlso lstRegions(intCount).RegionType <> MConstants_MISC.eREGIONTYPE.IMPEDANCETEXTAREA Then
                                rgnCombined.Union(lstRegions(intCount).KeepOutRegion_Drawing)
                            End If
                        Else
                            rgnCombined.Union(lstRegions(intCount).KeepOutRegion_Drawing)
                        End If
                    Next
                End If

                ' Opacity scales to an alpha byte: 0.5 gives 127.5, which CInt rounds to even,
                ' 128. A value outside 0 to 1 yields an alpha outside 0 to 255, which
                ' Color.FromArgb rejects with an exception.
                intAlpha = CInt(255.0F * CopperThievingExclusion_Overlay_Opacity)
                ' Finally disposes the combined region even when the fill throws.
                Try
                    Using objBrush As New SolidBrush(Color.FromArgb(intAlpha, 255, 0, 0))
                        a_gfx.FillRegion(objBrush, rgnCombined)
                    End Using
                Finally
                    rgnCombined.Dispose()
                End Try
            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns layer numbers, the given layer first, then the signal or mixed-as-signal layers
    ''' found walking back toward index 0. The walk stops at the first plane or mixed-as-plane
    ''' layer, and skips any other type without stopping. E.g. layers S1, S2, P3, S4, S5 with layer
    ''' 5 on view give {5, 4}.
    ''' </summary>
    Private Function Get_CopperThieving_Previous_Layers_To_Be_Applied_To_Current_Layer(ByVal pintCurrentLayer As Integer) As ArrayList

        Dim arrLayers As New ArrayList()
        Dim intLayerIndex As Integer = 0

        ' If the number is not in the stackup, the index stays 0 and only the given number is
        ' returned.
        For intCount = 0 To StackupRef.LayersList.Count - 1
            If pintCurrentLayer = StackupRef.LayersList(intCount).LayerNumber Then
                intLayerIndex = intCount
                Exit For
            End If
        Next

        arrLayers.Add(pintCurrentLayer)

        If intLayerIndex > 0 Then
            For intCount = intLayerIndex - 1 To 0 Step -1
                Dim intLayerNumber As Integer = StackupRef.LayersList(intCount).LayerNumber
                Dim eLayerType As StackLayerData.CConstants.eLAYERTYPE = StackupRef.LayersList(intCount).LayerType

                If eLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse IsMixedLayerProcessedAsPlane(intLayerNumber) Then
                    Exit For
                End If

                If eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse IsMixedLayerProcessedAsSignal(intLayerNumber) Then
                    arrLayers.Add(intLayerNumber)
                    If intCount = 0 Then
                        Exit For
                    End If
                End If
            Next
        Else
            Return arrLayers
        End If

        Return arrLayers

    End Function

    ''' <summary>
    ''' Collects the master-list keep-outs whose LayerNumber matches each listed layer, in the order
    ''' of the layer list and then of the master list; a layer listed twice would add its regions
    ''' twice.
    ''' </summary>
    Private Function Get_CopperThieving_Drawing_Regions_For_Layers(ByRef layersArrayList As ArrayList) As List(Of CCouponCopperThieving_Keepout)

        Dim lstRegions As New List(Of CCouponCopperThieving_Keepout)
        Dim intLayer As Integer

        For intCount = 0 To layersArrayList.Count - 1
            intLayer = CInt(layersArrayList(intCount))
            For intRegion = 0 To CopperThievingKeepOut_RegionMasterList.Count - 1
                If CopperThievingKeepOut_RegionMasterList(intRegion).LayerNumber = intLayer Then
                    lstRegions.Add(CopperThievingKeepOut_RegionMasterList(intRegion))
                End If
            Next
        Next

        Return lstRegions

    End Function

    ''' <summary>
    ''' The outline ignores the layer on view and is drawn on every layer.
    ''' </summary>
    Public Sub DrawCouponOutline(ByRef a_gfx As Graphics)

        For intCount = 0 To _CouponOutlineList.Count - 1
            _CouponOutlineList(intCount).Draw(a_gfx, Color_Coupon_Outline)
        Next

    End Sub

    ''' <summary>
    ''' In normal mode only anti-traces on the layer on view are drawn, and the loop stops at the
    ''' first non-matching entry after a match, so a layer's entries must be contiguous in the list
    ''' or those after the gap are skipped. In transparency mode layers are walked from
    ''' NumberOfLayers down to 1: the layer on view draws normally and the others draw translucent
    ''' black, with lower-numbered layers painted over higher ones.
    ''' </summary>
    Public Sub DrawAntiTraces(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        Dim blnLayerFound As Boolean

        If Not TransparancyDrawMode Then
            blnLayerFound = False
            For intCount = 0 To _AntiTraceList.Count - 1
                If AntiTraceList(intCount).Layer = a_CurrentLayerOnView Then
                    blnLayerFound = True
                    AntiTraceList(intCount).Draw(a_gfx, Color_Coupon_AntiPad_AntiTrace)
                ElseIf blnLayerFound Then
                    Exit For
                End If
            Next
        Else
            For intLayer = NumberOfLayers To 1 Step -1
                For intCount = 0 To _AntiTraceList.Count - 1
                    If AntiTraceList(intCount).Layer = intLayer Then
                        If AntiTraceList(intCount).Layer = a_CurrentLayerOnView Then
                            AntiTraceList(intCount).Draw(a_gfx, Color_Coupon_AntiPad_AntiTrace)
                        Else
                            AntiTraceList(intCount).DrawTransparencyMode(a_gfx, Color.FromArgb(100, Color.Black))
                        End If
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Same two modes and the same contiguity rule as DrawAntiTraces. Traces on other layers are
    ''' drawn translucent in blue-violet and cornsilk, and the structure highlight colour is passed
    ''' only for the layer on view.
    ''' </summary>
    Public Sub DrawTraces(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        Dim blnLayerFound As Boolean

        If Not TransparancyDrawMode Then
            blnLayerFound = False
            For intCount = 0 To _TraceList.Count - 1
                If _TraceList(intCount).Layer = a_CurrentLayerOnView Then
                    blnLayerFound = True
                    _TraceList(intCount).Draw(a_gfx, Color_Coupon_Copper, Color_Coupon_Structure_Highlight)
                ElseIf blnLayerFound Then
                    Exit For
                End If
            Next
        Else
            For intLayer = NumberOfLayers To 1 Step -1
                For intCount = 0 To _TraceList.Count - 1
                    If _TraceList(intCount).Layer = intLayer Then
                        If _TraceList(intCount).Layer = a_CurrentLayerOnView Then
                            _TraceList(intCount).Draw(a_gfx, Color_Coupon_Copper, Color_Coupon_Structure_Highlight)
                        Else
                            _TraceList(intCount).DrawTransparencyMode(a_gfx, Color.FromArgb(100, Color.BlueViolet), Color.FromArgb(100, Color.Cornsilk))
                        End If
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Normal mode scans the whole list with no early exit, so cross hairs need not be grouped by
    ''' layer. In transparency mode other layers use the same Draw call with translucent dark green
    ''' and dark violet in place of the ident and highlight colours.
    ''' </summary>
    Public Sub DrawCrossHairs(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        If Not TransparancyDrawMode Then
            For intCount = 0 To _CrossHairLineList.Count - 1
                If _CrossHairLineList(intCount).Layer = a_CurrentLayerOnView Then
                    _CrossHairLineList(intCount).Draw(a_gfx, Color_Coupon_Ident, Color_Coupon_Structure_Highlight)
                End If
            Next
        Else
            For intLayer = NumberOfLayers To 1 Step -1
                For intCount = 0 To _CrossHairLineList.Count - 1
                    If _CrossHairLineList(intCount).Layer = intLayer Then
                        If _CrossHairLineList(intCount).Layer = a_CurrentLayerOnView Then
                            _CrossHairLineList(intCount).Draw(a_gfx, Color_Coupon_Ident, Color_Coupon_Structure_Highlight)
                        Else
                            _CrossHairLineList(intCount).Draw(a_gfx, Color.FromArgb(100, Color.DarkGreen), Color.FromArgb(100, Color.DarkViolet))
                        End If
                    End If
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' Planes follow the cross-hair pattern: a full scan in normal mode, and in transparency mode a
    ''' walk from the highest layer number down, with other layers' planes drawn translucent alice
    ''' blue; layer numbers outside 1 to NumberOfLayers are never drawn in that mode.
    ''' </summary>
    Public Sub DrawPlanes(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        If Not TransparancyDrawMode Then
            For intCount = 0 To _PlaneList.Count - 1
                If _PlaneList(intCount).Layer = a_CurrentLayerOnView Then
                    _PlaneList(intCount).Draw(a_gfx, Color_Coupon_Copper_Ground2)
                End If
            Next
        Else
            For intLayer = NumberOfLayers To 1 Step -1
                For intCount = 0 To _PlaneList.Count - 1
                    If _PlaneList(intCount).Layer = intLayer Then
                        If _PlaneList(intCount).Layer = a_CurrentLayerOnView Then
                            _PlaneList(intCount).Draw(a_gfx, Color_Coupon_Copper_Ground2)
                        Else
                            _PlaneList(intCount).Draw_TransparentMode(a_gfx, Color.FromArgb(100, Color.AliceBlue))
                        End If
                    End If
                Next
            Next
        End If

    End Sub

End Class
