Imports CouponEngine.MConstants_MISC
Imports System.Drawing
Imports StackLayerData

Imports System.Math

Partial Public Class CCouponEngine

    ''' <summary>
    ''' Fills one layer with a plain grid of thieving pads centered on the coupon. Pads that the
    ''' keepout test rejects are skipped, not moved, so the grid keeps its positions.
    ''' </summary>
    Private Sub Add_Copper_Thieving_Pads_To_Layer_Default_Pattern(pLayerInfluenceList As List(Of Integer), pintCurrentLayer As Integer, ppntCouponTopLeft As PointF, psngUnitMagnificationFactor As Single)

        'pLayerInfluenceList = list of layers indicating which rectangular keepout regions can influence this layer
        'pintCurrentLayer = current layer that is going to have copper thieving pads added to it...

        'new copper thieving pattern will be a rectangular array of thieving pads of square shape evenly filling the entire coupon
        'this array will have x pads across the coupon and y pads across the coupon...

        Dim shapCopperThievingPadShape As eSHAPE
        Dim sngOneThievingPadXYDimen_inches As Single
        Dim sngOneThievingPadRadius_inches As Single
        Dim sngSpacingBetweenThievingPads_inches As Single
        Dim sngOneThievingPadXYDimen_mils As Single
        Dim sngOneThievingPadRadius_mils As Single
        Dim sngSpacingBetweenThievingPads_mils As Single
        Dim intNumPadsAcrossArray As Integer
        Dim intNumPadsVerticalArray As Integer
        Dim sngThievingPadArrayWidth As Single
        Dim sngThievingPadArrayHeight As Single
        Dim sngDistCouponToLeft As Single
        Dim sngDistCouponToBottom As Single

        Dim sngSpacingBetweenPads As Single
        Dim pntThievingPad As PointF
        Dim objThievingPad As CCouponPad_Thieving

        shapCopperThievingPadShape = CopperThievingPadShape
        sngOneThievingPadXYDimen_inches = CopperThievingPadSize
        sngOneThievingPadRadius_inches = sngOneThievingPadXYDimen_inches / 2.0F
        sngSpacingBetweenThievingPads_inches = CopperThievingSpacing
        sngSpacingBetweenPads = sngOneThievingPadXYDimen_inches + sngSpacingBetweenThievingPads_inches


        ' Pads per row is the whole number of pitches that fit, because Fix truncates. Example:
        ' width 1.0, pad 0.05 and gap 0.03 give a pitch of 0.08, and Fix(12.5) = 12 pads. A coupon
        ' narrower than one pitch gives 0 and the loops add nothing. The pitch must be above zero:
        ' a zero pitch gives an infinite quotient and CInt throws OverflowException.
        intNumPadsAcrossArray = CInt(Fix(CouponSize.Width / sngSpacingBetweenPads))
        intNumPadsVerticalArray = CInt(Fix(CouponSize.Height / sngSpacingBetweenPads))
        ' This is the width left over after the pads, counting one gap fewer than pads. With the
        ' numbers above: 1.0 - (12 * 0.08 - 0.03) = 0.07.
        sngThievingPadArrayWidth = CouponSize.Width - (intNumPadsAcrossArray * sngSpacingBetweenPads - sngSpacingBetweenThievingPads_inches)
        sngThievingPadArrayHeight = CouponSize.Height - (intNumPadsVerticalArray * sngSpacingBetweenPads - sngSpacingBetweenThievingPads_inches)
        ' Half the leftover on each side centers the array. In the example that is 0.035, so the
        ' first pad center sits 0.025 + 0.035 = 0.06 from the left edge, and the last pad's right
        ' edge sits 0.035 from the right edge.
        sngDistCouponToLeft = sngThievingPadArrayWidth / 2.0F
        sngDistCouponToBottom = sngThievingPadArrayHeight / 2.0F

        ' Y decreases downward here. Rows start at the top edge and step by minus one pitch, so
        ' the coupon's top-left Y is its largest Y.
        pntThievingPad = New PointF(ppntCouponTopLeft.X + sngOneThievingPadRadius_inches + sngDistCouponToLeft, _
                                         ppntCouponTopLeft.Y - sngOneThievingPadRadius_inches - sngDistCouponToBottom)

        'get subset of regions to use for processing all the thieving pads added to this layer (macro optimization)
        Dim Regions_Subset_Collection As List(Of CCouponCopperThieving_Keepout)
        ' The region subset is built once per layer from the influence list and reused for every
        ' pad. Only regions in it can block pads through this test.
        Regions_Subset_Collection = GetRegionSubsetForInfluenceLayers(pLayerInfluenceList)

        ' Rows run top to bottom and columns left to right. After each row, X resets to the first
        ' column and Y drops by one pitch.
        For intThievingPadRowCtr As Integer = 1 To intNumPadsVerticalArray Step 1
            For intThievingPadColCtr As Integer = 1 To intNumPadsAcrossArray Step 1

                If intThievingPadRowCtr = 3 AndAlso intThievingPadColCtr = 3 Then
                End If

                objThievingPad = New CCouponPad_Thieving(pntThievingPad, _
                                    shapCopperThievingPadShape, _
                                    ePADTYPE.THIEVING, _
                                    New SizeF(sngOneThievingPadXYDimen_inches, sngOneThievingPadXYDimen_inches), _
                                    pintCurrentLayer)
                Dim rectThievingPad As RectangleF
                ' The pad keeps its size and center in inches. The test rectangle is scaled by
                ' psngUnitMagnificationFactor so it is in the same units as the keepout regions.
                ' Its X and Y are the pad's minimum corner, center minus half the size.
                rectThievingPad = New RectangleF((objThievingPad.PadCenterPoint.X - sngOneThievingPadRadius_inches) * psngUnitMagnificationFactor, _
                                                 (objThievingPad.PadCenterPoint.Y - sngOneThievingPadRadius_inches) * psngUnitMagnificationFactor, _
                                                 objThievingPad.PadSize.Width * psngUnitMagnificationFactor, _
                                                 objThievingPad.PadSize.Height * psngUnitMagnificationFactor)

                'check if thieving pad will overlap a keepout or keepin region or other thieving keepout region ...
                Dim blnThievingPadIsInKeepOut As Boolean
                blnThievingPadIsInKeepOut = Is_CopperThievingPad_In_KeepOut_Region(rectThievingPad, Regions_Subset_Collection, pintCurrentLayer)

                If blnThievingPadIsInKeepOut = False Then
                    'the thieving pad will not be overlapping the keepout region

                    'now add it to the layer...
                    AddThievingPad(objThievingPad)
                End If

                'increment to next pad start location horizontally (only x plane location changes)
                pntThievingPad.X = pntThievingPad.X + sngSpacingBetweenPads
            Next

            'now increment to next pad start location vertically
            pntThievingPad = New PointF(ppntCouponTopLeft.X + sngOneThievingPadRadius_inches + sngDistCouponToLeft, _
                                             pntThievingPad.Y - sngSpacingBetweenPads)
        Next

    End Sub
    ''' <summary>
    ''' Returns True when the pad must be kept out. With an empty subset the result is False and
    ''' every pad is placed.
    ''' </summary>
    Private Function Is_CopperThievingPad_In_KeepOut_Region(rectPad As RectangleF, Regions_Subset_Collection As List(Of CCouponCopperThieving_Keepout), pintCurrentLayer As Integer) As Boolean

        'checks if the boundary of the thieving pad overlaps any of the KEEPIN rectangular regions...
        'OR overlaps any signal pad or ground pad...

        Dim sngDistToEdge As Single
        Dim intFirstLayerNum As Integer
        Dim intLastLayerNum As Integer

        intFirstLayerNum = StackupRef.FirstLayerNumber
        intLastLayerNum = StackupRef.LastLayerNumber

        Is_CopperThievingPad_In_KeepOut_Region = False

        For intRegionIndex As Integer = 0 To Regions_Subset_Collection.Count - 1 Step 1
            Dim rectRegion As Rectangle
            Dim objRegion As CCouponCopperThieving_Keepout
            objRegion = Regions_Subset_Collection(intRegionIndex)

            'initialize 
            Is_CopperThievingPad_In_KeepOut_Region = False
            ' Region.IsVisible(RectangleF) is true when any part of the pad rectangle touches the
            ' region, so a pad that only grazes a keepout edge counts as inside. Only the first
            ' region hit, in subset order, decides the result, because the loop exits right after
            ' the style check.
            If objRegion.KeepOutRegion.IsVisible(rectPad) Then
                Is_CopperThievingPad_In_KeepOut_Region = True
                'additional check
                Is_CopperThievingPad_In_KeepOut_Region = Style2and3_AdditionalCheck(objRegion, rectPad, pintCurrentLayer, Is_CopperThievingPad_In_KeepOut_Region)
                Exit For
            End If
        Next

    End Function
    ''' <summary>
    ''' Returns True when the pad must be kept out. Despite the name, it handles STYLE1, STYLE1M,
    ''' STYLE2 and STYLE3, each with its own show-text flag. Only an impedance text area on an inner
    ''' layer changes the incoming value: the pad is blocked when text is shown on inner layers and
    ''' allowed when it is not. Surface layers and all other region types return pblnPadIsInRegion
    ''' unchanged.
    ''' </summary>
    Private Function Style2and3_AdditionalCheck(region As CCouponCopperThieving_Keepout, rectPad As RectangleF, currentLayer As Integer, pblnPadIsInRegion As Boolean) As Boolean

        Style2and3_AdditionalCheck = pblnPadIsInRegion

        'if style 2 or style 3, if a layer has no ground pads on it, dont show text on inner layers
        If Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE2 _
            OrElse Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE3 Then

            If IsInnerLayer(currentLayer) Then
                If STYLE2_3_ShowImpedanceTextOnInnerLayers = True Then
                    If region.RegionType = eREGIONTYPE.IMPEDANCETEXTAREA Then
                        'allow add on those layers only (pad overlapping region will not appear visibly in thieving pad filling (except copper below this region)
                        Style2and3_AdditionalCheck = True
                    End If
                Else
                    If region.RegionType = eREGIONTYPE.IMPEDANCETEXTAREA Then
                        'allow add on those layers only (pad overlapping region will not appear visibly in thieving pad filling (except copper below this region)
                        Style2and3_AdditionalCheck = False
                    End If
                End If
            End If
        ElseIf Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1 Then
            If IsInnerLayer(currentLayer) Then
                If STYLE1_ShowImpedanceTextOnInnerLayers = True Then
                    If region.RegionType = eREGIONTYPE.IMPEDANCETEXTAREA Then
                        'allow add on those layers only (pad overlapping region will not appear visibly in thieving pad filling (except copper below this region)
                        Style2and3_AdditionalCheck = True
                    End If
                Else
                    If region.RegionType = eREGIONTYPE.IMPEDANCETEXTAREA Then
                        'allow add on those layers only (pad overlapping region will not appear visibly in thieving pad filling (except copper below this region)
                        Style2and3_AdditionalCheck = False
                    End If
                End If
            End If
        ElseIf Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1M Then
            If IsInnerLayer(currentLayer) Then
                If STYLE1M_ShowImpedanceTextOnInnerLayers = True Then
                    If region.RegionType = eREGIONTYPE.IMPEDANCETEXTAREA Then
                        'allow add on those layers only (pad overlapping region will not appear visibly in thieving pad filling (except copper below this region)
                        Style2and3_AdditionalCheck = True
                    End If
                Else
                    If region.RegionType = eREGIONTYPE.IMPEDANCETEXTAREA Then
                        'allow add on those layers only (pad overlapping region will not appear visibly in thieving pad filling (except copper below this region)
                        Style2and3_AdditionalCheck = False
                    End If
                End If
            End If
        End If

    End Function

    ''' <summary>
    ''' Builds the same grid as the default pattern, but fitted to explicit coupon edges instead of
    ''' CouponSize and filtered with the STYLE1M keepout rules. Width is right minus left and height
    ''' is top minus bottom, so top must exceed bottom. Otherwise the counts come out zero or
    ''' negative and no pads are added.
    ''' </summary>
    Private Sub Add_Copper_Thieving_Pads_To_Layer_Default_Pattern_STYLE1M(pLayerInfluenceList As List(Of Integer), pintCurrentLayer As Integer, psngCoupon_left As Single, psngCoupon_bottom As Single, psngCoupon_right As Single, psngCoupon_top As Single, psngUnitMagnificationFactor As Single)

        'pLayerInfluenceList = list of layers indicating which rectangular keepout regions can influence this layer
        'pintCurrentLayer = current layer that is going to have copper thieving pads added to it...

        'new copper thieving pattern will be a rectangular array of thieving pads of square shape evenly filling the entire coupon
        'this array will have x pads across the coupon and y pads across the coupon...

        Dim shapCopperThievingPadShape As eSHAPE
        Dim sngOneThievingPadXYDimen_inches As Single
        Dim sngOneThievingPadRadius_inches As Single
        Dim sngSpacingBetweenThievingPads_inches As Single
        Dim sngOneThievingPadXYDimen_mils As Single
        Dim sngOneThievingPadRadius_mils As Single
        Dim sngSpacingBetweenThievingPads_mils As Single
        Dim intNumPadsAcrossArray As Integer
        Dim intNumPadsVerticalArray As Integer
        Dim sngThievingPadArrayWidth As Single
        Dim sngThievingPadArrayHeight As Single
        Dim sngDistCouponToLeft As Single
        Dim sngDistCouponToBottom As Single

        Dim sngSpacingBetweenPads As Single
        Dim pntThievingPad As PointF
        Dim objThievingPad As CCouponPad_Thieving

        Dim sngCoupon_width As Single
        Dim sngCoupon_height As Single
        Dim sngTopLeft_xLoc As Single
        Dim sngTopLeft_yLoc As Single

        shapCopperThievingPadShape = CopperThievingPadShape
        sngOneThievingPadXYDimen_inches = CopperThievingPadSize
        sngOneThievingPadRadius_inches = sngOneThievingPadXYDimen_inches / 2.0F
        sngSpacingBetweenThievingPads_inches = CopperThievingSpacing
        sngSpacingBetweenPads = sngOneThievingPadXYDimen_inches + sngSpacingBetweenThievingPads_inches

        sngCoupon_width = psngCoupon_right - psngCoupon_left
        sngCoupon_height = psngCoupon_top - psngCoupon_bottom
        intNumPadsAcrossArray = CInt(Fix(sngCoupon_width / sngSpacingBetweenPads))
        intNumPadsVerticalArray = CInt(Fix(sngCoupon_height / sngSpacingBetweenPads))
        sngThievingPadArrayWidth = sngCoupon_width - (intNumPadsAcrossArray * sngSpacingBetweenPads - sngSpacingBetweenThievingPads_inches)
        sngThievingPadArrayHeight = sngCoupon_height - (intNumPadsVerticalArray * sngSpacingBetweenPads - sngSpacingBetweenThievingPads_inches)
        sngDistCouponToLeft = sngThievingPadArrayWidth / 2.0F
        sngDistCouponToBottom = sngThievingPadArrayHeight / 2.0F

        sngTopLeft_xLoc = psngCoupon_left + sngOneThievingPadRadius_inches + sngDistCouponToLeft
        sngTopLeft_yLoc = psngCoupon_top - sngOneThievingPadRadius_inches - sngDistCouponToBottom

        pntThievingPad = New PointF(sngTopLeft_xLoc, sngTopLeft_yLoc)

        'get subset of regions to use for processing all the thieving pads added to this layer (macro optimization)
        Dim Regions_Subset_Collection As List(Of CCouponCopperThieving_Keepout)
        Regions_Subset_Collection = GetRegionSubsetForInfluenceLayers(pLayerInfluenceList)

        For intThievingPadRowCtr As Integer = 1 To intNumPadsVerticalArray Step 1
            For intThievingPadColCtr As Integer = 1 To intNumPadsAcrossArray Step 1

                If intThievingPadRowCtr = 2 AndAlso intThievingPadColCtr = 13 Then
                End If

                objThievingPad = New CCouponPad_Thieving(pntThievingPad, _
                                    shapCopperThievingPadShape, _
                                    ePADTYPE.THIEVING, _
                                    New SizeF(sngOneThievingPadXYDimen_inches, sngOneThievingPadXYDimen_inches), _
                                    pintCurrentLayer)
                Dim rectThievingPad As RectangleF
                rectThievingPad = New RectangleF((objThievingPad.PadCenterPoint.X - sngOneThievingPadRadius_inches) * psngUnitMagnificationFactor, _
                                                 (objThievingPad.PadCenterPoint.Y - sngOneThievingPadRadius_inches) * psngUnitMagnificationFactor, _
                                                 objThievingPad.PadSize.Width * psngUnitMagnificationFactor, _
                                                 objThievingPad.PadSize.Height * psngUnitMagnificationFactor)

                'check if thieving pad will overlap a keepout or keepin region or other thieving keepout region ...
                Dim blnThievingPadIsInKeepOut As Boolean
                ' STYLE1M uses its own keepout test, which also needs the influence list to decide
                ' per layer.
                blnThievingPadIsInKeepOut = Is_CopperThievingPad_In_KeepOut_Region_Style1M_Only(rectThievingPad, pLayerInfluenceList, Regions_Subset_Collection, pintCurrentLayer)

                If blnThievingPadIsInKeepOut = False Then
                    'the thieving pad will not be overlapping the keepout region

                    'now add it to the layer...
                    AddThievingPad(objThievingPad)
                End If

                'increment to next pad start location horizontally (only x plane location changes)
                pntThievingPad.X = pntThievingPad.X + sngSpacingBetweenPads
            Next

            'now increment to next pad start location vertically
            pntThievingPad = New PointF(psngCoupon_left + sngOneThievingPadRadius_inches + sngDistCouponToLeft, _
                                             pntThievingPad.Y - sngSpacingBetweenPads)
        Next

    End Sub
    ''' <summary>
    ''' Returns True when the pad must be kept out. The first pass works like the default test on
    ''' the region subset. The second pass scans the full master list, not the subset, and forces
    ''' True for any impedance text, user text or coplanar ground region on this same layer that the
    ''' pad touches. So the second pass can override a False from the first pass, but never the
    ''' reverse.
    ''' </summary>
    Private Function Is_CopperThievingPad_In_KeepOut_Region_Style1M_Only(rectPad As RectangleF, pLayerInfluenceList As List(Of Integer), Regions_Subset_Collection As List(Of CCouponCopperThieving_Keepout), pintCurrentLayer As Integer) As Boolean

        'checks if the boundary of the thieving pad overlaps any of the KEEPIN rectangular regions...
        'OR overlaps any signal pad or ground pad...


        Dim intFirstLayerNum As Integer
        Dim intLastLayerNum As Integer

        intFirstLayerNum = StackupRef.FirstLayerNumber
        intLastLayerNum = StackupRef.LastLayerNumber

        Is_CopperThievingPad_In_KeepOut_Region_Style1M_Only = False

        For intRegionIndex As Integer = 0 To Regions_Subset_Collection.Count - 1 Step 1
            Dim rectRegion As Rectangle
            Dim objRegion As CCouponCopperThieving_Keepout
            objRegion = Regions_Subset_Collection(intRegionIndex)

            'initialize 
            Is_CopperThievingPad_In_KeepOut_Region_Style1M_Only = False
            If objRegion.KeepOutRegion.IsVisible(rectPad) Then
                Is_CopperThievingPad_In_KeepOut_Region_Style1M_Only = True
                'additional check
                Is_CopperThievingPad_In_KeepOut_Region_Style1M_Only = Style1M_AdditionalCheck(objRegion, pLayerInfluenceList, Regions_Subset_Collection, rectPad, pintCurrentLayer, Is_CopperThievingPad_In_KeepOut_Region_Style1M_Only)
                Exit For
            End If
        Next

        'Itemplate zone ============================================
        'template edit: areas that deal with thieving padsready to be edited
        For Each objRegion As CCouponCopperThieving_Keepout In CopperThievingKeepOut_RegionMasterList
            If objRegion.RegionType = eREGIONTYPE.IMPEDANCETEXTAREA _
                OrElse objRegion.RegionType = eREGIONTYPE.USERTEXTAREA _
                OrElse objRegion.RegionType = eREGIONTYPE.COPLANARGROUND Then
                If objRegion.KeepOutRegion.IsVisible(rectPad) Then
                    ' Only regions tagged with the current layer block pads in this pass. A layer
                    ' number outside the first-to-last range is neither surface nor inner, so it
                    ' is not forced here.
                    If pintCurrentLayer = objRegion.LayerNumber Then
                        If IsSurfaceLayer(pintCurrentLayer) Then
                            Is_CopperThievingPad_In_KeepOut_Region_Style1M_Only = True
                            Exit For

                        ElseIf IsInnerLayer(pintCurrentLayer) Then

                            Is_CopperThievingPad_In_KeepOut_Region_Style1M_Only = True
                            Exit For
                        End If
                    End If
                End If
            End If
        Next
        'Itemplate zone ============================================

    End Function
    ''' <summary>
    ''' Returns True when the pad is kept out. A layer in the influence list blocks every
    ''' overlapping pad. On other layers an overlapping pad is blocked only if it also touches a
    ''' signal or ground pad region from the subset; otherwise it is allowed. A layer that is
    ''' neither surface nor inner keeps pblnPadIsInRegion.
    ''' </summary>
    Private Function Style1M_AdditionalCheck(region As CCouponCopperThieving_Keepout, pLayerInfluenceList As List(Of Integer), Regions_Subset_Collection As List(Of CCouponCopperThieving_Keepout), rectPad As RectangleF, currentLayer As Integer, pblnPadIsInRegion As Boolean) As Boolean

        Style1M_AdditionalCheck = pblnPadIsInRegion

        If pLayerInfluenceList.Contains(currentLayer) Then
            'show all thieving pads on this layer...
            Style1M_AdditionalCheck = True
        Else
            If IsSurfaceLayer(currentLayer) Then
                'default to blocking ground/signal pad thieving pads from overlapping edges (as if drawn by vcop), 
                'unless a thieving pad lands within a signal or gnd pad, in which case SHOW the thieving pad there...
                If isThievingPadInSignalOrGNDPadRegion(rectPad, Regions_Subset_Collection) Then
                    'show that rotated pad in that signal or gnd pad
                    Style1M_AdditionalCheck = True
                Else
                    'dont show that thieving pad
                    Style1M_AdditionalCheck = False
                End If
            ElseIf IsInnerLayer(currentLayer) Then
                If isThievingPadInSignalOrGNDPadRegion(rectPad, Regions_Subset_Collection) Then
                    'show that rotated pad in that signal or gnd pad
                    Style1M_AdditionalCheck = True
                Else
                    'dont show that thieving pad
                    Style1M_AdditionalCheck = False
                End If
            End If
        End If

    End Function
    ''' <summary>
    ''' Builds a staggered grid in which rows alternate between N pads and N-1 pads. The shorter
    ''' rows are centered separately, so their pads fall half a pitch to the right of the full rows.
    ''' pintAlt_StartMode 0 starts with a full row; any other value starts with a short row.
    ''' </summary>
    Private Sub Add_Copper_Thieving_Pads_To_Layer_Alternating_Pattern(pLayerInfluenceList As List(Of Integer), pintCurrentLayer As Integer, ppntCouponTopLeft As PointF, pintAlt_StartMode As Integer, psngUnitMagnificationFactor As Single)

        'pLayerInfluenceList = list of layers indicating which rectangular keepout regions can influence this layer
        'pintCurrentLayer = current layer that is going to have copper thieving pads added to it...

        'new copper thieving pattern will be a rectangular array of thieving pads of square shape evenly filling the entire coupon
        'this array will have x pads across the coupon and y pads across the coupon...

        Dim shapCopperThievingPadShape As eSHAPE
        Dim sngOneThievingPadXYDimen_inches As Single
        Dim sngOneThievingPadRadius_inches As Single
        Dim sngSpacingBetweenThievingPads_inches As Single
        Dim sngOneThievingPadXYDimen_mils As Single
        Dim sngOneThievingPadRadius_mils As Single
        Dim sngSpacingBetweenThievingPads_mils As Single
        Dim intNumPadsAcrossArray As Integer
        Dim intNumPadsVerticalArray As Integer
        Dim sngThievingPadArrayWidth As Single
        Dim sngThievingPadArrayHeight As Single
        Dim sngDistCouponToLeft As Single
        Dim sngDistCouponToBottom As Single

        Dim sngSpacingBetweenPads As Single
        Dim pntThievingPad As PointF
        Dim objThievingPad As CCouponPad_Thieving

        shapCopperThievingPadShape = CopperThievingPadShape
        sngOneThievingPadXYDimen_inches = CopperThievingPadSize
        sngOneThievingPadRadius_inches = sngOneThievingPadXYDimen_inches / 2.0F
        sngSpacingBetweenThievingPads_inches = CopperThievingSpacing
        sngSpacingBetweenPads = sngOneThievingPadXYDimen_inches + sngSpacingBetweenThievingPads_inches


        intNumPadsAcrossArray = CInt(Fix(CouponSize.Width / sngSpacingBetweenPads))
        intNumPadsVerticalArray = CInt(Fix(CouponSize.Height / sngSpacingBetweenPads))
        sngThievingPadArrayWidth = CouponSize.Width - (intNumPadsAcrossArray * sngSpacingBetweenPads - sngSpacingBetweenThievingPads_inches)
        sngThievingPadArrayHeight = CouponSize.Height - (intNumPadsVerticalArray * sngSpacingBetweenPads - sngSpacingBetweenThievingPads_inches)
        sngDistCouponToLeft = sngThievingPadArrayWidth / 2.0F
        sngDistCouponToBottom = sngThievingPadArrayHeight / 2.0F

        Dim intNumPadsAcrossArray_MINUS_ONE As Integer
        Dim sngDistCouponToLeft_ALT As Single
        ' With N = 1 the short rows hold no pads, and with N = 0 nothing is placed.
        intNumPadsAcrossArray_MINUS_ONE = intNumPadsAcrossArray - 1
        ' This is the centering offset for the N-1 row. Example: width 1.0, pitch 0.08, gap 0.03
        ' and N = 12 give (1.0 - (11 * 0.08 - 0.03)) / 2 = 0.075, against 0.035 for the full row.
        ' The difference is always half a pitch (0.04 here), which produces the stagger.
        sngDistCouponToLeft_ALT = (CouponSize.Width - (intNumPadsAcrossArray_MINUS_ONE * sngSpacingBetweenPads - sngSpacingBetweenThievingPads_inches)) / 2.0F

        Dim int_NumPadsAcrossArray As Integer
        Dim int_NumPadRowsVertically As Integer

        If pintAlt_StartMode = 0 Then
            pntThievingPad = New PointF(ppntCouponTopLeft.X + sngOneThievingPadRadius_inches + sngDistCouponToLeft, _
                                       ppntCouponTopLeft.Y - sngOneThievingPadRadius_inches - sngDistCouponToBottom)
            int_NumPadsAcrossArray = intNumPadsAcrossArray
            int_NumPadRowsVertically = intNumPadsVerticalArray
        Else
            pntThievingPad = New PointF(ppntCouponTopLeft.X + sngOneThievingPadRadius_inches + sngDistCouponToLeft_ALT, _
                                       ppntCouponTopLeft.Y - sngOneThievingPadRadius_inches - sngDistCouponToBottom)
            int_NumPadsAcrossArray = intNumPadsAcrossArray_MINUS_ONE
            int_NumPadRowsVertically = intNumPadsVerticalArray
        End If

        Dim sngDist_between As Single = sngOneThievingPadXYDimen_inches + sngSpacingBetweenThievingPads_inches

        'get subset of regions to use for processing all the thieving pads added to this layer (macro optimization)
        Dim Regions_Subset_Collection As List(Of CCouponCopperThieving_Keepout)
        Regions_Subset_Collection = GetRegionSubsetForInfluenceLayers(pLayerInfluenceList)

        For intThievingPadRowCtr As Integer = 1 To int_NumPadRowsVertically Step 1
            For intThievingPadColCtr As Integer = 1 To int_NumPadsAcrossArray Step 1

                objThievingPad = New CCouponPad_Thieving(pntThievingPad, _
                                    shapCopperThievingPadShape, _
                                    ePADTYPE.THIEVING, _
                                    New SizeF(sngOneThievingPadXYDimen_inches, sngOneThievingPadXYDimen_inches), _
                                    pintCurrentLayer)
                Dim rectThievingPad As RectangleF
                rectThievingPad = New RectangleF((objThievingPad.PadCenterPoint.X - sngOneThievingPadRadius_inches) * psngUnitMagnificationFactor, _
                                                 (objThievingPad.PadCenterPoint.Y - sngOneThievingPadRadius_inches) * psngUnitMagnificationFactor, _
                                                 objThievingPad.PadSize.Width * psngUnitMagnificationFactor, _
                                                 objThievingPad.PadSize.Height * psngUnitMagnificationFactor)

                'check if thieving pad will overlap a keepout or keepin region or other thieving keepout region ...
                Dim blnThievingPadIsInKeepOut As Boolean
                blnThievingPadIsInKeepOut = Is_CopperThievingPad_In_KeepOut_Region(rectThievingPad, Regions_Subset_Collection, pintCurrentLayer)

                If blnThievingPadIsInKeepOut = False Then
                    'the thieving pad will not be overlapping the keepout region

                    'now add it to the layer...
                    AddThievingPad(objThievingPad)
                End If

                'increment to next pad start location horizontally (only x plane location changes)
                Dim ppntCheck As PointF

                ppntCheck = pntThievingPad
                pntThievingPad.X = pntThievingPad.X + sngDist_between
            Next

            'now increment to next pad start location vertically
            If int_NumPadsAcrossArray = intNumPadsAcrossArray Then
                ' Swaps the row length and its left offset for the next row. Comparing against
                ' both lengths keeps the alternation working whichever start mode was chosen.
                int_NumPadsAcrossArray = intNumPadsAcrossArray_MINUS_ONE
                pntThievingPad = New PointF(ppntCouponTopLeft.X + sngOneThievingPadRadius_inches + sngDistCouponToLeft_ALT, _
                                         pntThievingPad.Y - sngDist_between)

            ElseIf int_NumPadsAcrossArray = intNumPadsAcrossArray_MINUS_ONE Then
                int_NumPadsAcrossArray = intNumPadsAcrossArray
                pntThievingPad = New PointF(ppntCouponTopLeft.X + sngOneThievingPadRadius_inches + sngDistCouponToLeft, _
                                         pntThievingPad.Y - sngDist_between)
            End If

        Next
    End Sub
    ''' <summary>
    ''' This is the STYLE1M form of the staggered grid, fitted to explicit coupon edges and filtered
    ''' with the STYLE1M keepout rules. Top must exceed bottom for any rows to be placed.
    ''' </summary>
    Private Sub Add_Copper_Thieving_Pads_To_Layer_Alternating_Pattern_STYLE1M(pLayerInfluenceList As List(Of Integer), pintCurrentLayer As Integer, psngCoupon_left As Single, psngCoupon_bottom As Single, psngCoupon_right As Single, psngCoupon_top As Single, pintAlt_StartMode As Integer, psngUnitMagnificationFactor As Single)

        'pLayerInfluenceList = list of layers indicating which rectangular keepout regions can influence this layer
        'pintCurrentLayer = current layer that is going to have copper thieving pads added to it...

        'new copper thieving pattern will be a rectangular array of thieving pads of square shape evenly filling the entire coupon
        'this array will have x pads across the coupon and y pads across the coupon...

        Dim shapCopperThievingPadShape As eSHAPE
        Dim sngOneThievingPadXYDimen_inches As Single
        Dim sngOneThievingPadRadius_inches As Single
        Dim sngSpacingBetweenThievingPads_inches As Single
        Dim sngOneThievingPadXYDimen_mils As Single
        Dim sngOneThievingPadRadius_mils As Single
        Dim sngSpacingBetweenThievingPads_mils As Single
        Dim intNumPadsAcrossArray As Integer
        Dim intNumPadsVerticalArray As Integer
        Dim sngThievingPadArrayWidth As Single
        Dim sngThievingPadArrayHeight As Single
        Dim sngDistCouponToLeft As Single
        Dim sngDistCouponToBottom As Single

        Dim sngSpacingBetweenPads As Single
        Dim pntThievingPad As PointF
        Dim objThievingPad As CCouponPad_Thieving

        Dim sngCoupon_width As Single
        Dim sngCoupon_height As Single
        Dim sngTopLeft_xLoc As Single
        Dim sngTopLeft_yLoc As Single

        shapCopperThievingPadShape = CopperThievingPadShape
        sngOneThievingPadXYDimen_inches = CopperThievingPadSize
        sngOneThievingPadRadius_inches = sngOneThievingPadXYDimen_inches / 2.0F
        sngSpacingBetweenThievingPads_inches = CopperThievingSpacing
        sngSpacingBetweenPads = sngOneThievingPadXYDimen_inches + sngSpacingBetweenThievingPads_inches

        sngCoupon_width = psngCoupon_right - psngCoupon_left
        sngCoupon_height = psngCoupon_top - psngCoupon_bottom
        intNumPadsAcrossArray = CInt(Fix(sngCoupon_width / sngSpacingBetweenPads))
        intNumPadsVerticalArray = CInt(Fix(sngCoupon_height / sngSpacingBetweenPads))
        sngThievingPadArrayWidth = sngCoupon_width - (intNumPadsAcrossArray * sngSpacingBetweenPads - sngSpacingBetweenThievingPads_inches)
        sngThievingPadArrayHeight = sngCoupon_height - (intNumPadsVerticalArray * sngSpacingBetweenPads - sngSpacingBetweenThievingPads_inches)
        sngDistCouponToLeft = sngThievingPadArrayWidth / 2.0F
        sngDistCouponToBottom = sngThievingPadArrayHeight / 2.0F

        Dim intNumPadsAcrossArray_MINUS_ONE As Integer
        Dim sngDistCouponToLeft_ALT As Single
        intNumPadsAcrossArray_MINUS_ONE = intNumPadsAcrossArray - 1
        ' As in the default staggered pattern, this offset is half a pitch larger than the
        ' full-row offset.
        sngDistCouponToLeft_ALT = (sngCoupon_width - (intNumPadsAcrossArray_MINUS_ONE * sngSpacingBetweenPads - sngSpacingBetweenThievingPads_inches)) / 2.0F


        Dim int_NumPadsAcrossArray As Integer
        Dim int_NumPadRowsVertically As Integer

        If pintAlt_StartMode = 0 Then
            pntThievingPad = New PointF(psngCoupon_left + sngOneThievingPadRadius_inches + sngDistCouponToLeft, _
                                       psngCoupon_top - sngOneThievingPadRadius_inches - sngDistCouponToBottom)
            int_NumPadsAcrossArray = intNumPadsAcrossArray
            int_NumPadRowsVertically = intNumPadsVerticalArray
        Else
            pntThievingPad = New PointF(psngCoupon_left + sngOneThievingPadRadius_inches + sngDistCouponToLeft_ALT, _
                                       psngCoupon_top - sngOneThievingPadRadius_inches - sngDistCouponToBottom)
            int_NumPadsAcrossArray = intNumPadsAcrossArray_MINUS_ONE
            int_NumPadRowsVertically = intNumPadsVerticalArray
        End If

        Dim sngDist_between As Single = sngOneThievingPadXYDimen_inches + sngSpacingBetweenThievingPads_inches

        'get subset of regions to use for processing all the thieving pads added to this layer (macro optimization)
        Dim Regions_Subset_Collection As List(Of CCouponCopperThieving_Keepout)
        Regions_Subset_Collection = GetRegionSubsetForInfluenceLayers(pLayerInfluenceList)

        For intThievingPadRowCtr As Integer = 1 To int_NumPadRowsVertically Step 1
            For intThievingPadColCtr As Integer = 1 To int_NumPadsAcrossArray Step 1

                objThievingPad = New CCouponPad_Thieving(pntThievingPad, _
                                    shapCopperThievingPadShape, _
                                    ePADTYPE.THIEVING, _
                                    New SizeF(sngOneThievingPadXYDimen_inches, sngOneThievingPadXYDimen_inches), _
                                    pintCurrentLayer)
                Dim rectThievingPad As RectangleF
                rectThievingPad = New RectangleF((objThievingPad.PadCenterPoint.X - sngOneThievingPadRadius_inches) * psngUnitMagnificationFactor, _
                                                 (objThievingPad.PadCenterPoint.Y - sngOneThievingPadRadius_inches) * psngUnitMagnificationFactor, _
                                                 objThievingPad.PadSize.Width * psngUnitMagnificationFactor, _
                                                 objThievingPad.PadSize.Height * psngUnitMagnificationFactor)

                'check if thieving pad will overlap a keepout or keepin region or other thieving keepout region ...
                Dim blnThievingPadIsInKeepOut As Boolean
                blnThievingPadIsInKeepOut = Is_CopperThievingPad_In_KeepOut_Region_Style1M_Only(rectThievingPad, pLayerInfluenceList, Regions_Subset_Collection, pintCurrentLayer)

                If blnThievingPadIsInKeepOut = False Then
                    'the thieving pad will not be overlapping the keepout region

                    'now add it to the layer...
                    AddThievingPad(objThievingPad)
                End If

                'increment to next pad start location horizontally (only x plane location changes)
                Dim ppntCheck As PointF

                ppntCheck = pntThievingPad
                pntThievingPad.X = pntThievingPad.X + sngDist_between
            Next

            'now increment to next pad start location vertically
            If int_NumPadsAcrossArray = intNumPadsAcrossArray Then
                int_NumPadsAcrossArray = intNumPadsAcrossArray_MINUS_ONE
                pntThievingPad = New PointF(psngCoupon_left + sngOneThievingPadRadius_inches + sngDistCouponToLeft_ALT, _
                                         pntThievingPad.Y - sngDist_between)

            ElseIf int_NumPadsAcrossArray = intNumPadsAcrossArray_MINUS_ONE Then
                int_NumPadsAcrossArray = intNumPadsAcrossArray
                pntThievingPad = New PointF(psngCoupon_left + sngOneThievingPadRadius_inches + sngDistCouponToLeft, _
                                         pntThievingPad.Y - sngDist_between)
            End If

        Next

    End Sub

    ''' <summary>
    ''' True when any used structure is flagged ToBeGenerated. An empty list gives False.
    ''' </summary>
    Public Function AtLeastOneStructure() As Boolean
        AtLeastOneStructure = False

        If _impStructuresRef.StructuresUsedList.Count > 0 Then
            For intStructureIndex As Integer = 0 To _impStructuresRef.StructuresUsedList.Count - 1
                Dim objStructure As ControlledImpedanceStructures.CStructure
                objStructure = _impStructuresRef.StructuresUsedList(intStructureIndex)
                If objStructure.ToBeGenerated Then
                    AtLeastOneStructure = True
                    Exit For
                End If
            Next
        End If

    End Function
    ''' <summary>
    ''' The layer numbers are read into Object, so the equality test is resolved at run time by late
    ''' binding.
    ''' </summary>
    Public Function LayerIsStructureSignalLayer(pintLayerNum As Integer, pintStructureIndex As Integer) As Boolean
        Dim objStructure As ControlledImpedanceStructures.CStructure
        objStructure = ImpStructuresRef.StructuresUsedList(pintStructureIndex)

        Dim intSigLayer1 As Object
        Dim intSigLayer2 As Object
        intSigLayer1 = objStructure.SignalLayer1
        intSigLayer2 = objStructure.SignalLayer2

        If pintLayerNum = intSigLayer1 OrElse pintLayerNum = intSigLayer2 Then
            LayerIsStructureSignalLayer = True
        Else
            LayerIsStructureSignalLayer = False
        End If
    End Function
    ''' <summary>
    ''' Stops at the first structure that uses the layer. With no structures the result stays False.
    ''' </summary>
    Public Function LayerIsStructureSignalLayer_SearchAll(pintLayerNum As Integer) As Boolean
        For intStructureIndex As Integer = 0 To ImpStructuresRef.StructuresUsedList.Count - 1


            Dim objStructure As ControlledImpedanceStructures.CStructure
            objStructure = ImpStructuresRef.StructuresUsedList(intStructureIndex)

            Dim intSigLayer1 As Object
            Dim intSigLayer2 As Object
            intSigLayer1 = objStructure.SignalLayer1
            intSigLayer2 = objStructure.SignalLayer2

            If pintLayerNum = intSigLayer1 OrElse pintLayerNum = intSigLayer2 Then
                LayerIsStructureSignalLayer_SearchAll = True
                Exit For
            Else
                LayerIsStructureSignalLayer_SearchAll = False
            End If
        Next

    End Function
    Public Function LayerIsStructureRefPlane(pintLayerNum As Integer, pintStructureIndex As Integer) As Boolean
        Dim intRefPlaneLower As Object
        Dim intRefPlaneUpper As Object
        intRefPlaneLower = ImpStructuresRef.StructuresUsedList(pintStructureIndex).RefPlaneLayerLower
        intRefPlaneUpper = ImpStructuresRef.StructuresUsedList(pintStructureIndex).RefPlaneLayerUpper

        If pintLayerNum = intRefPlaneLower OrElse pintLayerNum = intRefPlaneUpper Then
            LayerIsStructureRefPlane = True
        Else
            LayerIsStructureRefPlane = False
        End If
    End Function
    ''' <summary>
    ''' True only when the structure at that index neither routes on the layer nor uses it as a
    ''' reference plane.
    ''' </summary>
    Public Function LayerIsUnusedByStructure(pintLayerNum As Integer, pintStructureIndex As Integer) As Boolean

        If LayerIsStructureSignalLayer(pintLayerNum, pintStructureIndex) = False AndAlso _
           LayerIsStructureRefPlane(pintLayerNum, pintStructureIndex) = False Then
            'this layer the structure does not use whatsoever
            LayerIsUnusedByStructure = True
        Else
            LayerIsUnusedByStructure = False
        End If

    End Function


    ''' <summary>
    ''' Collects the reference layers for a signal layer by walking LayersList outward in stack
    ''' order, first toward index 0 and then toward the end. STYLE1M and STYLE_ATLAS_DELTA_L4_FINAL
    ''' collect every mixed layer they pass until the first PLANE layer, which is added and
    ''' ends that direction. STYLE_ATLAS_SPP never stops, so it collects every PLANE or mixed
    ''' layer in that direction. Other styles take only the nearest PLANE layer or mixed layer
    ''' processed as plane.
    ''' </summary>
    Public Function GetRefPlaneLayersList(pintStructureSignalLayer As Integer) As List(Of Integer)
        Dim intReferencePlaneLayersList As New List(Of Integer)
        intReferencePlaneLayersList.Clear()

        ' Stays -1 when the signal layer is not in the stack. The upward walk is then skipped, and
        ' the downward walk starts at index 0 and covers the whole stack.
        Dim intIndexSignal As Integer = -1
        For intLayerIndex = 0 To StackupRef.LayersList.Count - 1 Step 1
            If pintStructureSignalLayer = StackupRef.LayersList(intLayerIndex).LayerNumber Then
                intIndexSignal = intLayerIndex
                Exit For
            End If

        Next

        Dim blnRefPlaneAbove As Boolean = False
        Dim blnRefPlaneBelow As Boolean = False

        If intIndexSignal > 0 Then
            For intRefIndex = intIndexSignal - 1 To 0 Step -1
                Dim objLayer As StackLayerData.CLayer
                objLayer = StackupRef.LayersList(intRefIndex)

                If blnRefPlaneAbove = False Then
                    If Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1M Then
                        If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE Then
                            blnRefPlaneAbove = True
                            intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                            Exit For
                        Else
                            If IsMixedlayer(objLayer.LayerNumber) Then
                                intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                            Else
                                'nothing
                            End If
                        End If
                    ElseIf Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then
                        If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE Then
                            blnRefPlaneAbove = True
                            intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                            Exit For
                        Else
                            If IsMixedlayer(objLayer.LayerNumber) Then
                                intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                            Else
                                'nothing
                            End If
                        End If


                    ElseIf Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_SPP Then
                        If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse IsMixedlayer(objLayer.LayerNumber) Then
                            intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                        Else
                            'nothing
                        End If
                    Else
                        If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse IsMixedLayerProcessedAsPlane(objLayer.LayerNumber) = True Then
                            blnRefPlaneAbove = True
                            intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                            Exit For
                        Else
                            'nothing
                        End If
                    End If

                End If
            Next
        End If

        If intIndexSignal < StackupRef.LayersList.Count - 1 Then
            For intRefIndex = intIndexSignal + 1 To StackupRef.LayersList.Count - 1 Step 1
                Dim objLayer As StackLayerData.CLayer
                objLayer = StackupRef.LayersList(intRefIndex)

                If blnRefPlaneBelow = False Then
                    If Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1M Then
                        If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE Then
                            blnRefPlaneBelow = True
                            intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                            Exit For
                        Else
                            If IsMixedlayer(objLayer.LayerNumber) Then
                                intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                            Else
                                'nothing
                            End If
                        End If
                    ElseIf Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then
                        If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE Then
                            blnRefPlaneBelow = True
                            intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                            Exit For
                        Else
                            If IsMixedlayer(objLayer.LayerNumber) Then
                                intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                            Else
                                'nothing
                            End If
                        End If
                    ElseIf Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_SPP Then
                        If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse IsMixedlayer(objLayer.LayerNumber) Then
                            intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                        Else
                            'nothing
                        End If
                    Else
                        If objLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse IsMixedLayerProcessedAsPlane(objLayer.LayerNumber) = True Then
                            blnRefPlaneBelow = True
                            intReferencePlaneLayersList.Add(objLayer.LayerNumber)
                            Exit For
                        Else
                            'nothing
                        End If
                    End If


                End If
            Next
        End If

        ' Sorted by layer number, so callers get ascending order rather than nearest-first.
        ' Callers decide above or below by comparing numbers with the signal layer.
        intReferencePlaneLayersList.Sort()
        GetRefPlaneLayersList = intReferencePlaneLayersList
    End Function


    ''' <summary>
    ''' Only signal pad and ground pad regions count, and any touch counts, as with IsVisible
    ''' elsewhere.
    ''' </summary>
    Private Function isThievingPadInSignalOrGNDPadRegion(rectPad As RectangleF, Regions_Subset_Collection As List(Of CCouponCopperThieving_Keepout)) As Boolean

        isThievingPadInSignalOrGNDPadRegion = False

        For Each objRegion In Regions_Subset_Collection
            If objRegion.RegionType = eREGIONTYPE.SIGNALPAD _
                OrElse objRegion.RegionType = eREGIONTYPE.GROUNDPAD Then
                If objRegion.KeepOutRegion.IsVisible(rectPad) Then
                    isThievingPadInSignalOrGNDPadRegion = True
                    Exit For
                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Only the first and last layer numbers count as surface.
    ''' </summary>
    Public Function IsSurfaceLayer(layerNumber As Integer) As Boolean

        If layerNumber = StackupRef.FirstLayerNumber() OrElse layerNumber = StackupRef.LastLayerNumber() Then
            IsSurfaceLayer = True
        Else
            IsSurfaceLayer = False
        End If

    End Function
    ''' <summary>
    ''' True only strictly between the first and last layer numbers. A number outside that range is
    ''' neither inner nor surface.
    ''' </summary>
    Public Function IsInnerLayer(layerNumber As Integer) As Boolean

        If layerNumber > StackupRef.FirstLayerNumber() AndAlso layerNumber < StackupRef.LastLayerNumber() Then
            IsInnerLayer = True
        Else
            IsInnerLayer = False
        End If

    End Function
    ''' <summary>
    ''' Classifies the reference setup using GetRefPlaneLayersList of sigLayer1 only. A plane counts
    ''' as above if its number is lower than sigLayer1. It counts as below if its number is higher
    ''' than sigLayer2_broadside when that is positive, or higher than sigLayer1 otherwise. For a
    ''' broadside pair, planes numbered between the two signal layers therefore count as neither.
    ''' One plane on either side gives the same SINGLE_REF_PLANE_ONLY.
    ''' </summary>
    Public Function Get_Ref_Layer_Configuration(sigLayer1 As Integer, Optional sigLayer2_broadside As Integer = 0) As eREF_PLANES_CONFIG

        Dim listAllReferencePlanes As List(Of Integer)
        listAllReferencePlanes = GetRefPlaneLayersList(sigLayer1)

        'determine ref plane config for this layer...
        Dim intLayerNum As Integer
        Dim blnPlaneAbove As Boolean
        Dim blnPlaneBelow As Boolean
        Dim ret_econfig As eREF_PLANES_CONFIG

        intLayerNum = sigLayer1
        blnPlaneAbove = False
        blnPlaneBelow = False

        For index As Integer = 0 To listAllReferencePlanes.Count - 1 Step 1
            If listAllReferencePlanes(index) < intLayerNum Then
                blnPlaneAbove = True
                Exit For
            End If
        Next
        ' Zero, the default, or a negative value means there is no second broadside layer.
        If sigLayer2_broadside > 0 Then
            intLayerNum = sigLayer2_broadside
        End If
        For index As Integer = 0 To listAllReferencePlanes.Count - 1 Step 1
            If listAllReferencePlanes(index) > intLayerNum Then
                blnPlaneBelow = True
                Exit For
            End If
        Next

        If blnPlaneAbove = True AndAlso blnPlaneBelow = True Then
            'there are two ref planes that sandwich this layer
            ret_econfig = eREF_PLANES_CONFIG.TWO_REF_PLANES
        ElseIf blnPlaneAbove = False AndAlso blnPlaneBelow = True Then
            'single ref plane that is below
            ret_econfig = eREF_PLANES_CONFIG.SINGLE_REF_PLANE_ONLY
        ElseIf blnPlaneAbove = True AndAlso blnPlaneBelow = False Then
            ret_econfig = eREF_PLANES_CONFIG.SINGLE_REF_PLANE_ONLY
        ElseIf blnPlaneAbove = False AndAlso blnPlaneBelow = False Then
            ret_econfig = eREF_PLANES_CONFIG.NONE
        End If

        Return ret_econfig

    End Function


    ''' <summary>
    ''' True if any reference layer from GetRefPlaneLayersList has a lower number than layerNumber.
    ''' </summary>
    Public Function IsPlaneLayerAbove(layerNumber As Integer) As Boolean

        Dim refPlanesList As List(Of Integer)
        refPlanesList = GetRefPlaneLayersList(layerNumber)

        IsPlaneLayerAbove = False

        For refLayerIndex = 0 To refPlanesList.Count - 1 Step 1

            Dim newLayer = refPlanesList(refLayerIndex)

            If newLayer < layerNumber Then
                IsPlaneLayerAbove = True
                Exit For
            End If
        Next
    End Function

    ''' <summary>
    ''' The direction depends on which half of the stack the layer is in. For a layer numbered above
    ''' half of LastLayerNumber, it looks for a reference layer with a lower number; otherwise it
    ''' looks for one with a higher number.
    ''' </summary>
    Public Function IsPlaneLayerBelow(layerNumber As Integer) As Boolean

        Dim refPlanesList As List(Of Integer)
        refPlanesList = GetRefPlaneLayersList(layerNumber)

        Dim intMidpointLayerNumber As Integer

        IsPlaneLayerBelow = False

        intMidpointLayerNumber = StackupRef.LastLayerNumber
        ' CInt rounds half to even, so LastLayerNumber 7 gives 4 and 9 also gives 4. With 7, layer
        ' 4 therefore takes the second branch.
        If layerNumber > CInt(intMidpointLayerNumber / 2.0) Then

            For refLayerIndex = 0 To refPlanesList.Count - 1 Step 1
                Dim refPlaneLayerNumber As Integer
                refPlaneLayerNumber = refPlanesList(refLayerIndex)

                If refPlaneLayerNumber < layerNumber Then
                    IsPlaneLayerBelow = True
                    Exit For
                End If
            Next
        End If

        If layerNumber <= CInt(intMidpointLayerNumber / 2.0) Then

            For refLayerIndex = 0 To refPlanesList.Count - 1 Step 1
                Dim refPlaneLayerNumber As Integer
                refPlaneLayerNumber = refPlanesList(refLayerIndex)

                If refPlaneLayerNumber > layerNumber Then
                    IsPlaneLayerBelow = True
                    Exit For
                End If
            Next
        End If

    End Function


    ''' <summary>
    ''' Walks layer numbers downward from pintSignalLayer - 1 to 1 and returns the first plane or
    ''' qualifying mixed layer; 0 means none was found. It assumes layers are numbered from 1
    ''' without gaps. STYLE1M and STYLE_ATLAS_DELTA_L4_FINAL accept any mixed layer, while other
    ''' styles accept only mixed layers processed as plane.
    ''' </summary>
    Public Function GetNextUpperReferencePlane(pintSignalLayer As Integer) As Integer

        GetNextUpperReferencePlane = 0

        For intUpperLayerIndex As Integer = pintSignalLayer - 1 To 1 Step -1
            If Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1M OrElse Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then
                If IsPlaneLayer(intUpperLayerIndex) OrElse IsMixedlayer(intUpperLayerIndex) Then
                    GetNextUpperReferencePlane = intUpperLayerIndex
                    Exit For
                Else
                    'nothing
                End If
            Else
                If IsPlaneLayer(intUpperLayerIndex) OrElse IsMixedLayerProcessedAsPlane(intUpperLayerIndex) Then
                    GetNextUpperReferencePlane = intUpperLayerIndex
                    Exit For
                Else
                    'nothing
                End If
            End If
        Next

    End Function
    ''' <summary>
    ''' Runs the same search with rising numbers up to LastLayerNumber; 0 means none was found.
    ''' </summary>
    Public Function GetNextLowerReferencePlane(pintSignalLayer As Integer) As Integer

        Dim intLastLayerNum As Integer
        intLastLayerNum = StackupRef.LastLayerNumber
        GetNextLowerReferencePlane = 0

        For intLowerLayerIndex As Integer = pintSignalLayer + 1 To intLastLayerNum Step 1
            If Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1M OrElse Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then
                If IsPlaneLayer(intLowerLayerIndex) OrElse IsMixedlayer(intLowerLayerIndex) Then
                    GetNextLowerReferencePlane = intLowerLayerIndex
                    Exit For
                Else
                    'nothing
                End If
            Else
                If IsPlaneLayer(intLowerLayerIndex) OrElse IsMixedLayerProcessedAsPlane(intLowerLayerIndex) Then
                    GetNextLowerReferencePlane = intLowerLayerIndex
                    Exit For
                Else
                    'nothing
                End If
            End If

        Next
    End Function
    ''' <summary>
    ''' The comparison is with a real number, so an odd stack's middle layer goes to the bottom
    ''' half. With LastLayerNumber 7, layers 1 to 3 are top and 4 to 7 are bottom; with 8, layers 1
    ''' to 4 are top and 5 to 8 are bottom.
    ''' </summary>
    Public Function LayerOnTopOrBottomHalfOfStack(intLayerNumber As Integer) As eLAYER_WHICH_HALF

        If intLayerNumber <= StackupRef.LastLayerNumber / 2.0 Then
            LayerOnTopOrBottomHalfOfStack = eLAYER_WHICH_HALF.TOP_HALF
        ElseIf intLayerNumber > StackupRef.LastLayerNumber / 2.0 Then
            LayerOnTopOrBottomHalfOfStack = eLAYER_WHICH_HALF.BOTTOM_HALF
        End If

    End Function


End Class

''' <summary>
''' Holds one straight stroke between two points.
''' </summary>
Public NotInheritable Class CGerberCharFontLine
    Private _intID As Integer
    Private _pntStartPoint As PointF
    Private _pntEndPoint As PointF

    Public Property ID() As Integer
        Get
            Return _intID
        End Get
        Set(ByVal value As Integer)
            _intID = value
        End Set
    End Property
    Public Property StartPoint() As PointF
        Get
            Return _pntStartPoint
        End Get
        Set(ByVal value As PointF)
            _pntStartPoint = value
        End Set
    End Property
    Public Property EndPoint() As PointF
        Get
            Return _pntEndPoint
        End Get
        Set(ByVal value As PointF)
            _pntEndPoint = value
        End Set
    End Property

    Public Sub New()
        _pntStartPoint = New PointF(0, 0)
        _pntEndPoint = New PointF(0, 0)

    End Sub


    Public Sub New(ByVal a_pntStartPoint As PointF, ByVal a_pntEndPoint As PointF)
        _pntStartPoint = a_pntStartPoint
        _pntEndPoint = a_pntEndPoint
    End Sub

    Public Function IsDiagonal() As Boolean
        ' ... Returns a boolean indicating whether the given line is diagonal
        '     or horizontal. Note that this method will return false if the
        '     line forms a single point.
        Dim blnIsDiagonal As Boolean = True
        Const epsilon As Double = 0.001

        ' Exact equality of X or of Y makes the line non-diagonal, so vertical, horizontal and
        ' zero-length lines all return False. A nearly vertical line with a tiny X difference
        ' counts as diagonal.
        If _pntStartPoint.X = _pntEndPoint.X OrElse _pntStartPoint.Y = _pntEndPoint.Y Then
            blnIsDiagonal = False
        End If

        IsDiagonal = blnIsDiagonal
    End Function

End Class
