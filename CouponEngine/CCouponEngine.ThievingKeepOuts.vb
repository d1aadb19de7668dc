Option Explicit On
Option Strict On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports StackLayerData

Partial Public Class CCouponEngine

#Region "Structures, Local Variables"

#Region "Improved Process (this includes sources of copper near the margin)"

    ''' <summary>
    ''' Builds one IMPEDANCE_ID keep-out pair for a layer from every impedance index text string on
    ''' it. Each string contributes its bounding box, grown by half its stroke width and then by
    ''' CopperThievingMinClearance.
    ''' </summary>
    Private Sub Generate_CopperThievingKeepOut_Regions_Impedance_ID_Text(ByVal pintLayerNumber As Integer)

        'This method populates copper thieving keepout regions for impedance index text.
        'Each keep out region is rectangular (in shape) and has values equal to the text string
        'bounding rectangle (left, top, rght, bottom) plus or minus (inset) the min clearance setting.
        'The keepout region is the union of all text strings on the specified pintLayerNumber

        Dim bLeftExtent As Single = 1000000 'The left most extent of all the pad extents on current layer
        Dim bTopExtent As Single = -1000000 'The top most extent of all the pad extents on current layer
        Dim bRightExtent As Single = -1000000 'The right most extent of all the pad extents on current layer
        Dim bBottomExtent As Single = 1000000 'The bottom most extent of all the pad extents on current layer
        Dim mStrokeWidth As Single = 0
        Dim pRegion As Region
        Dim pRegionClone As Region
        Dim pRectF As RectangleF = New RectangleF(0, 0, 0, 0)
        Dim pDestinationMasterRegion As New Region
        Dim pDestinationMasterRegionClone As New Region

        ' A Region built with no arguments covers the whole infinite plane in GDI+. Both masters
        ' must be emptied before the first Union, or every union stays infinite and the keep-out
        ' covers the entire layer.
        pDestinationMasterRegion.MakeEmpty()
        pDestinationMasterRegionClone.MakeEmpty()

        'Only include GerberStrings which are estimated as Structure.
        If Text_RenderMode = MConstants_MISC.eIMPEDANCE_TEXT_RENDER_MODE.COPPER Then
            'If you want to inset the keep out from the actual text, then add the min clearance seting to the stroke width
            For Each pGerberString As CCouponGerberString In GerberStringList
                If pGerberString.Layer = pintLayerNumber Then
                    If pGerberString.TextType = MConstants_MISC.eTEXTTYPE.IMPEDANCE_INDEX_TEXT Then
                        mStrokeWidth = pGerberString.LineStrokeWidth
                        bLeftExtent = pGerberString.String_LeftExtent - mStrokeWidth / 2 '+ min clearance
                        bTopExtent = pGerberString.String_TopExtent + mStrokeWidth / 2 '+ min clearance
                        bRightExtent = pGerberString.String_RightExtent + mStrokeWidth / 2 '+ min clearance
                        bBottomExtent = pGerberString.String_BottomExtent - mStrokeWidth / 2 '+ min clearance
                        ' Y grows upward here: the top extent is raised by half the stroke, the
                        ' bottom is lowered by it, and the rectangle origin is the bottom edge
                        ' less the clearance. For example, left 10, right 30, bottom 5, top 15,
                        ' stroke 2 and clearance 3 give extents 9, 31, 4 and 16, and a rectangle
                        ' at (6, 1) sized 28 by 18. Abs keeps the height from going negative.
                        pRectF = New RectangleF(bLeftExtent - CopperThievingMinClearance, bBottomExtent - CopperThievingMinClearance, bRightExtent + CopperThievingMinClearance - (bLeftExtent - CopperThievingMinClearance), System.Math.Abs(bBottomExtent - CopperThievingMinClearance - (bTopExtent + CopperThievingMinClearance)))
                        pRegion = New Region(pRectF)
                        ' The clone is taken before the scale transform, so the Clone master keeps
                        ' unscaled coordinates while the other master holds the scaled copy. Both
                        ' go to the master list as a pair, and moving this line below the
                        ' transform would make the two identical.
                        pRegionClone = pRegion.Clone()
                        'Important to xform the region (used for copper thieving) from current units to thou
                        'The mezzannine uics class, and graphics object which draws the layers both assume display units = current units.
                        Transform_Region_Thou_Scale(pRegion)
                        ' Union merges overlapping or touching rectangles, so strings that sit
                        ' close together end up as one keep-out area.
                        pDestinationMasterRegion.Union(pRegion)
                        pDestinationMasterRegionClone.Union(pRegionClone)
                        bLeftExtent = 1000000 'Set to an arbitrarily high value
                        bTopExtent = -1000000 'Set to an arbitrarily low value
                        bRightExtent = -1000000 'Set to an arbitrarily low value
                        bBottomExtent = 1000000 'Set to an arbitrarily high value
                    End If
                End If
            Next
            ' In COPPER mode this is called once per layer whether or not any string matched. Other
            ' render modes add no text keep-out at all.
            Call AddCopperThievingKeepOut_Region_MasterList(pDestinationMasterRegion, pDestinationMasterRegionClone, MConstants_MISC.eREGIONTYPE.IMPEDANCE_ID, pintLayerNumber)
        End If

    End Sub

    ''' <summary>
    ''' Builds one keep-out pair per feature type on the layer: ground pads, signal pads, coplanar
    ''' ground pads, index and stitching holes, ground contact pads and ground contact traces. Each
    ''' feature is grown by CopperThievingMinClearance on every side. Each type is added under its
    ''' own eREGIONTYPE, and only when its union has a non-zero bounding box. Holes, ground
    ''' contacts and ground contact traces are added one region each instead: libgdiplus (Mono)
    ''' fails on the union of their overlapping squares and of the trace polygons.
    ''' </summary>
    Private Sub Generate_CopperThievingKeepOut_Regions_Launch(ByVal pintLayerNumber As Integer)

        'This method populates regions collection associated with launches (i.e whatever is on the current layer).
        Dim mGraphicsDummy As Graphics = Graphics.FromImage(New Bitmap(1, 1))
        Dim mGraphicsBounds As RectangleF
        Dim mGroundPadCenterPoint As PointF
        Dim mGroundPadSize As SizeF
        Dim pRectF As RectangleF
        Dim pRegion As Region
        Dim pRegionClone As Region
        Dim pDestinationMasterRegion As New Region
        Dim pDestinationMasterRegionClone As New Region

        pDestinationMasterRegion.MakeEmpty()
        pDestinationMasterRegionClone.MakeEmpty()

        Dim mSignalPadCenterPoint As PointF
        Dim mSignalPadHalfSize As Single
        Dim pSignalPadRectF As RectangleF
        Dim pSignalPadRegion As Region
        Dim pSignalPadRegionClone As Region
        Dim pSignalPadMasterRegion As Region
        Dim pSignalPadMasterRegionClone As Region
        Dim mHoleCenterPoint As PointF
        Dim mHoleHalfSize As Single
        Dim pHoleRectF As RectangleF
        Dim pHoleRegion As Region
        Dim pHoleRegionClone As Region
        Dim mGroundContactCenterPoint As PointF
        Dim mGroundContactSize As SizeF
        Dim pGroundContactRectF As RectangleF
        Dim pGroundContactRegion As Region
        Dim pGroundContactRegionClone As Region
        Dim pPoly() As PointF
        Dim pPath As GraphicsPath
        Dim pTraceRegion As Region
        Dim pTraceRegionClone As Region

        'Get all the ground planes on the current layer
        For pindex As Integer = 0 To GroundPadList.Count - 1
            If pintLayerNumber = GroundPadList(pindex).PadLayer Then
                mGroundPadCenterPoint = GroundPadList(pindex).PadCenterPoint
                mGroundPadSize = GroundPadList(pindex).PadSize
                'Rectangular launch geometry (I think all launches are rectangular)
                'When CopperThievingMinClearance = 0, then these rectangular regions will touch.  This prevents
                'vacant discreet regions from forming.
                pRectF = New RectangleF(CSng(mGroundPadCenterPoint.X - mGroundPadSize.Width / 2 - CopperThievingMinClearance), CSng(mGroundPadCenterPoint.Y - mGroundPadSize.Height / 2 - CopperThievingMinClearance), CSng(mGroundPadSize.Width + CopperThievingMinClearance * 2), CSng(mGroundPadSize.Height + CopperThievingMinClearance * 2))
                pRegion = New Region(pRectF)
                pRegionClone = pRegion.Clone()
                Transform_Region_Thou_Scale(pRegion)
                pDestinationMasterRegion.Union(pRegion)
                pDestinationMasterRegionClone.Union(pRegionClone)
            End If
        Next

        'Add to list if non empty.  Note:  This is to protect us if the method CGlobals.SLS_FlattenList removes empty paths.
        'If this ever occurs, then when rendering the layer the g.fillpath renders a circle somewhere on the
        'gerber layer.  Moreover when adding the keep out region to the list and rendering the keep out region as a path (from the list)
        'the result on the layer is a circle.
        'Remember, we convert from a (path object)-->(region object)-->(path object) using the region obect as an
        'intermediary.
        mGraphicsBounds = pDestinationMasterRegion.GetBounds(mGraphicsDummy)

        ' An empty union has a zero-size bounding box, so this test keeps empty keep-outs out of
        ' the master list. A union with zero width or zero height is dropped as well.
        If mGraphicsBounds.Width > 0 AndAlso mGraphicsBounds.Height > 0 Then
            Call AddCopperThievingKeepOut_Region_MasterList(pDestinationMasterRegion, pDestinationMasterRegionClone, MConstants_MISC.eREGIONTYPE.GROUNDPAD, pintLayerNumber)
        End If

        '********SIGNAL PAD**********
        mSignalPadHalfSize = STYLE1_Signal_Pad_Size / 2
        ' A fresh master pair per feature type keeps each type's keep-out separate in the master
        ' list.
        pSignalPadMasterRegion = New Region
        pSignalPadMasterRegionClone = New Region
        pSignalPadMasterRegion.MakeEmpty()
        pSignalPadMasterRegionClone.MakeEmpty()
        For pindex As Integer = 0 To SignalPadList.Count - 1
            If pintLayerNumber = SignalPadList(pindex).PadLayer Then
                mSignalPadCenterPoint = SignalPadList(pindex).PadCenterPoint
                pSignalPadRectF = New RectangleF(mSignalPadCenterPoint.X - mSignalPadHalfSize - CopperThievingMinClearance, mSignalPadCenterPoint.Y - mSignalPadHalfSize - CopperThievingMinClearance, mSignalPadHalfSize * 2 + CopperThievingMinClearance * 2, mSignalPadHalfSize * 2 + CopperThievingMinClearance * 2)
                pSignalPadRegion = New Region(pSignalPadRectF)
                pSignalPadRegionClone = pSignalPadRegion.Clone()
                Transform_Region_Thou_Scale(pSignalPadRegion)
                pSignalPadMasterRegion.Union(pSignalPadRegion)
                pSignalPadMasterRegionClone.Union(pSignalPadRegionClone)
            End If
        Next
        mGraphicsBounds = pSignalPadMasterRegion.GetBounds(mGraphicsDummy)
        If mGraphicsBounds.Width > 0 AndAlso mGraphicsBounds.Height > 0 Then
            Call AddCopperThievingKeepOut_Region_MasterList(pSignalPadMasterRegion, pSignalPadMasterRegionClone, MConstants_MISC.eREGIONTYPE.SIGNALPAD, pintLayerNumber)
        End If

        '********COPLANAR GROUND**********
        Dim mCoplanarGroundCenterPoint As PointF
        Dim mCoplanarGroundSize As SizeF
        Dim pCoplanarGroundRectF As RectangleF
        Dim pCoplanarGroundRegion As Region
        Dim pCoplanarGroundRegionClone As Region
        Dim pCoplanarGroundMasterRegion As Region
        Dim pCoplanarGroundMasterRegionClone As Region
        ' The coplanar master regions are created only when the list has entries, and nothing
        ' outside this block reads them.
        If CoplanarGroundPadList.Count > 0 Then
            pCoplanarGroundMasterRegion = New Region
            pCoplanarGroundMasterRegionClone = New Region
            pCoplanarGroundMasterRegion.MakeEmpty()
            pCoplanarGroundMasterRegionClone.MakeEmpty()
            For pindex As Integer = 0 To CoplanarGroundPadList.Count - 1
                If pintLayerNumber = CoplanarGroundPadList(pindex).PadLayer Then
                    mCoplanarGroundCenterPoint = CoplanarGroundPadList(pindex).PadCenterPoint
                    mCoplanarGroundSize = CoplanarGroundPadList(pindex).PadSize
                    pCoplanarGroundRectF = New RectangleF(mCoplanarGroundCenterPoint.X - mCoplanarGroundSize.Width / 2 - CopperThievingMinClearance, mCoplanarGroundCenterPoint.Y - mCoplanarGroundSize.Height / 2 - CopperThievingMinClearance, mCoplanarGroundSize.Width + CopperThievingMinClearance * 2, mCoplanarGroundSize.Height + CopperThievingMinClearance * 2)
                    pCoplanarGroundRegion = New Region(pCoplanarGroundRectF)
                    pCoplanarGroundRegionClone = pCoplanarGroundRegion.Clone()
                    Transform_Region_Thou_Scale(pCoplanarGroundRegion)
                    pCoplanarGroundMasterRegion.Union(pCoplanarGroundRegion)
                    pCoplanarGroundMasterRegionClone.Union(pCoplanarGroundRegionClone)
                End If
            Next
            mGraphicsBounds = pCoplanarGroundMasterRegion.GetBounds(mGraphicsDummy)
            If mGraphicsBounds.Width > 0 AndAlso mGraphicsBounds.Height > 0 Then
                Call AddCopperThievingKeepOut_Region_MasterList(pCoplanarGroundMasterRegion, pCoplanarGroundMasterRegionClone, MConstants_MISC.eREGIONTYPE.COPLANARGROUND, pintLayerNumber)
            End If
        End If

        '********VIA HOLES*********
        ' Coupon styles not listed here leave mHoleHalfSize at 0, so each matching hole then gets
        ' a square of side 2 × CopperThievingMinClearance. Only the hole size is scaled by
        ' GetCurrentUnitsConversionFactor; the centre and clearance are used as stored. For
        ' example, 0.05 with a factor of 1000 gives a half size of 25, and with clearance 10 the
        ' square is 70 wide.
        Select Case Current_Coupon_Style_Used
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_VNA_SET2DIL
                mHoleHalfSize = 0.05F * GetCurrentUnitsConversionFactor() / 2
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL
                mHoleHalfSize = 0.05F * GetCurrentUnitsConversionFactor() / 2
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_REV2
                mHoleHalfSize = 0.05F * GetCurrentUnitsConversionFactor() / 2
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
                mHoleHalfSize = 0.05F * GetCurrentUnitsConversionFactor() / 2
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L
                mHoleHalfSize = 0.041F * GetCurrentUnitsConversionFactor() / 2
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4
                mHoleHalfSize = 0.041F * GetCurrentUnitsConversionFactor() / 2
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL
                mHoleHalfSize = 0.041F * GetCurrentUnitsConversionFactor() / 2
        End Select
        For pindex As Integer = 0 To HoleList.Count - 1
            ' Only index and stitching hole types get a keep-out here; other entries in HoleList
            ' are passed over.
            If HoleList(pindex).HoleType = MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE OrElse
                HoleList(pindex).HoleType = MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE OrElse
                    HoleList(pindex).HoleType = MConstants_MISC.eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE Then
                If pintLayerNumber >= HoleList(pindex).StartLayer AndAlso pintLayerNumber <= HoleList(pindex).EndLayer Then
                    mHoleCenterPoint = HoleList(pindex).HoleCenterPoint
                    pHoleRectF = New RectangleF(mHoleCenterPoint.X - mHoleHalfSize - CopperThievingMinClearance, mHoleCenterPoint.Y - mHoleHalfSize - CopperThievingMinClearance, mHoleHalfSize * 2 + CopperThievingMinClearance * 2, mHoleHalfSize * 2 + CopperThievingMinClearance * 2)
                    pHoleRegion = New Region(pHoleRectF)
                    pHoleRegionClone = pHoleRegion.Clone()
                    Transform_Region_Thou_Scale(pHoleRegion)
                    Call AddCopperThievingKeepOut_Region_MasterList(pHoleRegion, pHoleRegionClone, MConstants_MISC.eREGIONTYPE.VIAHOLE, pintLayerNumber)
                End If
            End If
        Next

        '***********GROUND CONTACTS*********
        If GroundContactPadList.Count > 0 Then
            For pindex As Integer = 0 To GroundContactPadList.Count - 1
                If pintLayerNumber = GroundContactPadList(pindex).Layer Then
                    mGroundContactCenterPoint = GroundContactPadList(pindex).CenterPoint
                    mGroundContactSize = GroundContactPadList(pindex).PadSize
                    pGroundContactRectF = New RectangleF(mGroundContactCenterPoint.X - mGroundContactSize.Width / 2 - CopperThievingMinClearance, mGroundContactCenterPoint.Y - mGroundContactSize.Height / 2 - CopperThievingMinClearance, mGroundContactSize.Width + CopperThievingMinClearance * 2, mGroundContactSize.Height + CopperThievingMinClearance * 2)
                    pGroundContactRegion = New Region(pGroundContactRectF)
                    pGroundContactRegionClone = pGroundContactRegion.Clone()
                    Transform_Region_Thou_Scale(pGroundContactRegion)
                    Call AddCopperThievingKeepOut_Region_MasterList(pGroundContactRegion, pGroundContactRegionClone, MConstants_MISC.eREGIONTYPE.GROUNDCONTACT, pintLayerNumber)
                End If
            Next
        End If

        '*********GROUND CONTACT TRACES************
        ReDim pPoly(3)
        If SPP_GroundContactTraceList.Count > 0 Then
            For pindex As Integer = 0 To SPP_GroundContactTraceList.Count - 1
                If pintLayerNumber = SPP_GroundContactTraceList(pindex).Layer Then
                    ReDim pPoly(3)
                    Dim mTraceStart As PointF = SPP_GroundContactTraceList(pindex).StartPoint
                    Dim mTraceEnd As PointF = SPP_GroundContactTraceList(pindex).EndPoint
                    Dim mHalfWidth As Single = SPP_GroundContactTraceList(pindex).TraceWidth / 2
                    ' Only exactly equal Y values count as horizontal. A zero-length trace also
                    ' lands here and becomes a square of side TraceWidth + 2 ×
                    ' CopperThievingMinClearance.
                    If mTraceStart.Y = mTraceEnd.Y Then
                        'Trace is horizontal
                        If mTraceStart.X > mTraceEnd.X Then
                            Dim mPointF As PointF = mTraceStart
                            mTraceStart = mTraceEnd
                            mTraceEnd = mPointF
                        End If
                        ' The rectangle extends half the width plus the clearance past both ends.
                        ' For example, start (10, 0), end (0, 0), width 4 and clearance 1 are
                        ' swapped to run from 0 to 10, giving x from -3 to 13 and y from -3 to 3.
                        pPoly(0) = New PointF(mTraceStart.X - mHalfWidth - CopperThievingMinClearance, mTraceStart.Y + mHalfWidth + CopperThievingMinClearance)
                        pPoly(1) = New PointF(mTraceEnd.X + mHalfWidth + CopperThievingMinClearance, mTraceEnd.Y + mHalfWidth + CopperThievingMinClearance)
                        pPoly(2) = New PointF(mTraceEnd.X + mHalfWidth + CopperThievingMinClearance, mTraceEnd.Y - mHalfWidth - CopperThievingMinClearance)
                        pPoly(3) = New PointF(mTraceStart.X - mHalfWidth - CopperThievingMinClearance, mTraceStart.Y - mHalfWidth - CopperThievingMinClearance)
                    ElseIf mTraceStart.X = mTraceEnd.X Then
                        'Trace is vertical
                        If mTraceStart.Y > mTraceEnd.Y Then
                            Dim mPointF As PointF = mTraceStart
                            mTraceStart = mTraceEnd
                            mTraceEnd = mPointF
                        End If
                        pPoly(0) = New PointF(mTraceStart.X - mHalfWidth - CopperThievingMinClearance, mTraceStart.Y - mHalfWidth - CopperThievingMinClearance)
                        pPoly(1) = New PointF(mTraceEnd.X - mHalfWidth - CopperThievingMinClearance, mTraceEnd.Y + mHalfWidth + CopperThievingMinClearance)
                        pPoly(2) = New PointF(mTraceEnd.X + mHalfWidth + CopperThievingMinClearance, mTraceEnd.Y + mHalfWidth + CopperThievingMinClearance)
                        pPoly(3) = New PointF(mTraceStart.X + mHalfWidth + CopperThievingMinClearance, mTraceStart.Y - mHalfWidth - CopperThievingMinClearance)
                    Else
                        'Trace is neither vertical nor horizontal
                        Dim pTrig2 As New CTrig2
                        ' Absolute differences are passed in, so the angle does not depend on
                        ' which end is the start. Swapping the ends below leaves mDeltaX and
                        ' mDeltaY unchanged.
                        pTrig2.Calc_Triangle_With_a_And_b_Sides(CSng(Math.Abs(mTraceStart.X - mTraceEnd.X)), CSng(Math.Abs(mTraceStart.Y - mTraceEnd.Y)))
                        Dim mTheta As Single = ToRadian(pTrig2.Get_Angle_B)
                        Dim mDeltaY As Single = CSng((SPP_GroundContactTraceList(pindex).TraceWidth / 2 + CopperThievingMinClearance) * System.Math.Sin(CDbl(mTheta)))
                        Dim mDeltaX As Single = CSng(mDeltaY / System.Math.Tan(CDbl(mTheta)))
                        If mTraceStart.X > mTraceEnd.X Then
                            Dim mPointF As PointF = mTraceStart
                            mTraceStart = mTraceEnd
                            mTraceEnd = mPointF
                        End If
                        ' With the start now on the left, a trace that falls to the right takes
                        ' the opposite offset signs. Unlike the horizontal and vertical cases,
                        ' diagonal polygons get no extension past their ends.
                        If mTraceStart.Y > mTraceEnd.Y Then
                            pPoly(0) = New PointF(mTraceStart.X + mDeltaY, mTraceStart.Y + mDeltaX)
                            pPoly(1) = New PointF(mTraceEnd.X + mDeltaY, mTraceEnd.Y + mDeltaX)
                            pPoly(2) = New PointF(mTraceEnd.X - mDeltaY, mTraceEnd.Y - mDeltaX)
                            pPoly(3) = New PointF(mTraceStart.X - mDeltaY, mTraceStart.Y - mDeltaX)
                        Else
                            pPoly(0) = New PointF(mTraceStart.X - mDeltaY, mTraceStart.Y + mDeltaX)
                            pPoly(1) = New PointF(mTraceEnd.X - mDeltaY, mTraceEnd.Y + mDeltaX)
                            pPoly(2) = New PointF(mTraceEnd.X + mDeltaY, mTraceEnd.Y - mDeltaX)
                            pPoly(3) = New PointF(mTraceStart.X + mDeltaY, mTraceStart.Y - mDeltaX)
                        End If
                    End If
                    ' Going through a GraphicsPath lets a rotated rectangle become a Region, since
                    ' a RectangleF can only be axis-aligned. The four corners must run in order
                    ' around the outline, which each branch above keeps.
                    pPath = New GraphicsPath(FillMode.Winding)
                    pPath.AddPolygon(pPoly)
                    pTraceRegion = New Region(pPath)
                    pTraceRegionClone = pTraceRegion.Clone()
                    Transform_Region_Thou_Scale(pTraceRegion)
                    Call AddCopperThievingKeepOut_Region_MasterList(pTraceRegion, pTraceRegionClone, MConstants_MISC.eREGIONTYPE.SPP_GROUND_CONTACT_TRACE, pintLayerNumber)
                End If
            Next
        End If

    End Sub

    Private Sub Generate_CopperThievingKeepOut_Regions_StructureTrace(ByVal pintlayerNumber As Integer)

        'Populates regions collection associated with stripline traces.
        'A region is generated for each stripline trace segment and added to the regions list on its own.
        ' Segments are not unioned into one master region: libgdiplus (Mono) turns a union of
        ' polygon regions into a bitmap over their whole bounding box and fails on a full-length
        ' coupon. Pads are tested against every region in the list, so the result is the same.
        Dim pPoly(3) As PointF
        Dim pPath As GraphicsPath
        Dim pRegion As Region
        Dim pRegionClone As Region

        'Attach the structure track segments to the copper thieving regions list
        'Leave a copper thieving clearance between structure track segments and main copper thieving regions
        For pindex As Integer = 0 To TraceList.Count - 1
            If pintlayerNumber = TraceList(pindex).Layer Then
                ' Only these trace types get a keep-out here; other trace types on the layer are
                ' passed over.
                If TraceList(pindex).TraceType = MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK OrElse
                    TraceList(pindex).TraceType = MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK OrElse
                        TraceList(pindex).TraceType = MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED OrElse
                            TraceList(pindex).TraceType = MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_SQUARED OrElse
                                TraceList(pindex).TraceType = MConstants_MISC.eTRACETYPE.GUARD_RAIL Then
                    ReDim pPoly(3)
                    Dim mPolyStructStart As PointF = TraceList(pindex).StartPoint
                    Dim mPolyStructEnd As PointF = TraceList(pindex).EndPoint
                    Dim mHalfWidth As Single = TraceList(pindex).TraceWidth / 2
                    If mPolyStructStart.Y = mPolyStructEnd.Y Then
                        'Trace is horizontal
                        If mPolyStructStart.X > mPolyStructEnd.X Then
                            Dim mPointF As PointF = mPolyStructStart
                            mPolyStructStart = mPolyStructEnd
                            mPolyStructEnd = mPointF
                        End If
                        pPoly(0) = New PointF(mPolyStructStart.X - mHalfWidth - CopperThievingMinClearance, mPolyStructStart.Y + mHalfWidth + CopperThievingMinClearance)
                        pPoly(1) = New PointF(mPolyStructEnd.X + mHalfWidth + CopperThievingMinClearance, mPolyStructEnd.Y + mHalfWidth + CopperThievingMinClearance)
                        pPoly(2) = New PointF(mPolyStructEnd.X + mHalfWidth + CopperThievingMinClearance, mPolyStructEnd.Y - mHalfWidth - CopperThievingMinClearance)
                        pPoly(3) = New PointF(mPolyStructStart.X - mHalfWidth - CopperThievingMinClearance, mPolyStructStart.Y - mHalfWidth - CopperThievingMinClearance)
                    ElseIf mPolyStructStart.X = mPolyStructEnd.X Then
                        'Trace is vertical
                        If mPolyStructStart.Y > mPolyStructEnd.Y Then
                            Dim mPointF As PointF = mPolyStructStart
                            mPolyStructStart = mPolyStructEnd
                            mPolyStructEnd = mPointF
                        End If
                        pPoly(0) = New PointF(mPolyStructStart.X - mHalfWidth - CopperThievingMinClearance, mPolyStructStart.Y - mHalfWidth - CopperThievingMinClearance)
                        pPoly(1) = New PointF(mPolyStructEnd.X - mHalfWidth - CopperThievingMinClearance, mPolyStructEnd.Y + mHalfWidth + CopperThievingMinClearance)
                        pPoly(2) = New PointF(mPolyStructEnd.X + mHalfWidth + CopperThievingMinClearance, mPolyStructEnd.Y + mHalfWidth + CopperThievingMinClearance)
                        pPoly(3) = New PointF(mPolyStructStart.X + mHalfWidth + CopperThievingMinClearance, mPolyStructStart.Y - mHalfWidth - CopperThievingMinClearance)
                    Else
                        'Trace is neither vertical nor horizontal
                        If mPolyStructStart.X > mPolyStructEnd.X Then
                            Dim mPointF As PointF = mPolyStructStart
                            mPolyStructStart = mPolyStructEnd
                            mPolyStructEnd = mPointF
                        End If
                        Dim pTrig2 As New CTrig2
                        pTrig2.Calc_Triangle_With_a_And_b_Sides(CSng(Math.Abs(mPolyStructStart.X - mPolyStructEnd.X)), CSng(Math.Abs(mPolyStructStart.Y - mPolyStructEnd.Y)))
                        Dim mTheta As Single
                        mTheta = ToRadian(pTrig2.Get_Angle_B)

                        ' mDeltaY is (half width + clearance) × sin θ, and mDeltaX reduces to
                        ' (half width + clearance) × cos θ. For example, 5 at 30° gives mDeltaY
                        ' 2.5 and mDeltaX about 4.33.
                        Dim mDeltaY As Single = CSng((mHalfWidth + CopperThievingMinClearance) * System.Math.Sin(CDbl(mTheta)))
                        Dim mDeltaX As Single = CSng(mDeltaY / System.Math.Tan(CDbl(mTheta)))
                        If mPolyStructStart.Y > mPolyStructEnd.Y Then
                            pPoly(0) = New PointF(mPolyStructStart.X + mDeltaY, mPolyStructStart.Y + mDeltaX)
                            pPoly(1) = New PointF(mPolyStructEnd.X + mDeltaY, mPolyStructEnd.Y + mDeltaX)
                            pPoly(2) = New PointF(mPolyStructEnd.X - mDeltaY, mPolyStructEnd.Y - mDeltaX)
                            pPoly(3) = New PointF(mPolyStructStart.X - mDeltaY, mPolyStructStart.Y - mDeltaX)
                        Else
                            pPoly(0) = New PointF(mPolyStructStart.X - mDeltaY, mPolyStructStart.Y + mDeltaX)
                            pPoly(1) = New PointF(mPolyStructEnd.X - mDeltaY, mPolyStructEnd.Y + mDeltaX)
                            pPoly(2) = New PointF(mPolyStructEnd.X + mDeltaY, mPolyStructEnd.Y - mDeltaX)
                            pPoly(3) = New PointF(mPolyStructStart.X + mDeltaY, mPolyStructStart.Y - mDeltaX)
                        End If
                    End If
                    pPath = New GraphicsPath(FillMode.Winding)
                    pPath.AddPolygon(pPoly)
                    pRegion = New Region(pPath)
                    pRegionClone = pRegion.Clone()
                    Transform_Region_Thou_Scale(pRegion)
                    Call AddCopperThievingKeepOut_Region_MasterList(pRegion, pRegionClone, MConstants_MISC.eREGIONTYPE.STRUCTURETRACE, pintlayerNumber)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns the layer numbers reached by walking the stackup records both ways from
    ''' pintCurrentLayer, sorted by layer number. A PLANE record ends each walk. Signal layers
    ''' and mixed layers processed as signals are added, and the walk goes on past them. If
    ''' pintCurrentLayer is not in the stackup, mIntL0 stays 0 and the walk starts as if it were the
    ''' bottom record, yet pintCurrentLayer is still in the result.
    ''' </summary>
    Public Function Get_Layers_Of_Influence_All_Other_Styles(ByVal pintCurrentLayer As Integer, Optional ByVal pblnIncludeRefs As Boolean = False) As List(Of Integer)

        'Same as Get_Layers_Of_Influence_Style1M_Only except that mixed layers are allowed in (style 2 or 3)
        'regardless of whether or not the mixed flag is set.  There are no pUseMixedFlag in this function.
        Dim mLayerInfluenceList As List(Of Integer) = New List(Of Integer)
        Dim mIntL0 As Integer = 0 'The Stackup index of the layer under test

        'Find the starting point for the cross section (the referance plane).
        'Careful.  Could be a mixed layer processed as a plane.
        For ctr As Integer = 0 To StackupRef.LayersList.Count - 1
            If pintCurrentLayer = StackupRef.LayersList(ctr).LayerNumber Then
                mIntL0 = ctr
                Exit For
            End If
        Next

        'include the starting reference or mixed record layer
        mLayerInfluenceList.Add(pintCurrentLayer)

        'Regardless, of whether the intial reference layer is a mixed layer or a solid plane layer, the influence layers
        'are processed the same.  Mixed was processed same as the intial reference structure plane layer
        'In other words whether the layer is assigned to a stripline structure as an intial reference plane
        'or as a reference plane in the affected list, it is processed the same.

        'If intial reference plane is a mixed layer, then we do not look below it
        'Note:  Because of restrictions in the allowed stackouts for the different coupon styles, we never get below two
        'the two reference layers (plane or mixed) of a stripline structure without going through the first signal layer of that
        'same structure.
        'Similarly, when defining an affected microstrip layer we never go beyond the reference mixed or plane record unless
        'it is the influenced layer of another strucure.
        If mIntL0 > 0 Then
            For ctr As Integer = mIntL0 - 1 To 0 Step -1
                'Get the layer assocaited with the current Stackup record
                Dim mLayerUnderTest As Integer = StackupRef.LayersList(ctr).LayerNumber  'The layer number of the layer under test
                Dim mLayerType As CConstants.eLAYERTYPE = StackupRef.LayersList(ctr).LayerType
                ' The PLANE record is the boundary. With pblnIncludeRefs it is reported
                ' itself before the walk stops.
                If mLayerType = CConstants.eLAYERTYPE.PLANE Then
                    If pblnIncludeRefs Then
                        'Used to asscoiate a component with a probe.
                        mLayerInfluenceList.Add(mLayerUnderTest)
                    End If
                    Exit For
                End If

                ' Going down, a mixed layer processed as a plane is added and passed through for
                ' STYLE2 and STYLE3. For every other style it ends the walk and is added only with
                ' pblnIncludeRefs.
                If IsMixedLayerProcessedAsPlane(mLayerUnderTest) Then
                    'For component tests (Style2 or Style3), mixed layers processed as planes do have
                    'minimum clear areas.  If the mixed layer is used as a structure influence layer
                    'then the layer (for reason of assoicating a component with that probe) should be included.
                    '2.  For style1 tests, a mixed layer which occurs within the influence region will be
                    'processed as a plane but since Style1 does not have keepouts (just blank holes on all
                    'planes (mixed and solid), then we should process the rec as a mixed layer.

                    If Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE2 OrElse
                    Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE3 Then
                        mLayerInfluenceList.Add(mLayerUnderTest)
                        If Not ctr = 0 Then
                            Continue For
                        Else
                            Exit For
                        End If

                    Else
                        'The layer is a mixed processed as a plane prohibted from the spp layer
                        'of the following styles:  1M, or 4LR, or 1R.
                        'Mixed layer processed as a plane is prohibited from the spp layers of the above styles
                        'so we do not include mixed planes with those styles except under the special conditions listed
                        'above in step1(for style1 only), and step 2 (all coupon styles)
                        If pblnIncludeRefs Then
                            mLayerInfluenceList.Add(mLayerUnderTest)
                        End If
                        Exit For
                    End If
                End If

                ' Records that match none of the tests above are passed over without ending the
                ' walk.
                If mLayerType = CConstants.eLAYERTYPE.SIGNAL OrElse
                IsMixedLayerProcessedAsSignal(mLayerUnderTest) Then
                    mLayerInfluenceList.Add(mLayerUnderTest)
                    If ctr = 0 Then Exit For 'belt and suspenders ... Probably never happens
                End If
            Next
        End If

        'Now look from the startng point up towards the top.
        If Not mIntL0 >= StackupRef.LayersList.Count - 1 Then
            'Fetch influence layers between the mItemp(0) and the outermost top signal layer for the trace
            For ctr As Integer = mIntL0 + 1 To StackupRef.LayersList.Count - 1
                'Get the assocaited layer with this Stackup record
                Dim mLayerUnderTest As Integer = StackupRef.LayersList(ctr).LayerNumber
                Dim mLayerType As CConstants.eLAYERTYPE = StackupRef.LayersList(ctr).LayerType
                If mLayerType = CConstants.eLAYERTYPE.PLANE Then
                    If pblnIncludeRefs Then
                        'Used to asscoiate a component with a probe.
                        mLayerInfluenceList.Add(mLayerUnderTest)
                    End If
                    Exit For
                End If

                If IsMixedLayerProcessedAsPlane(mLayerUnderTest) Then
                    'For component tests (Style2 or Style3), mixed layers processed as planes do have
                    'minimum clear areas.  If the mixed layer is used as a structure influence layer
                    'then the layer (for reaso of assoicating a component with a probe) should be included.
                    '2.  For style1 tests, a mixed layer which occurs within the influence region will be
                    'processed as a plane but since Style1 does not have keepouts (just blank holes on all
                    'planes (mixed and solid), then we should process the rec as a mixed layer.

                    If Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE2 OrElse
                    Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE3 Then
                        mLayerInfluenceList.Add(mLayerUnderTest)
                        If Not ctr = StackupRef.LayersList.Count - 1 Then
                            Continue For
                        Else
                            Exit For
                        End If
                    Else
                        'The layer is a mixed layer processed as a plane based on a solid fill.
                        'Unless the EXCLUDE_GND_AROUND_SIG_OR_CP_RULE constraint is turned off, remember
                        'for this style configurations (1M, 4LR, 1R) we do not allow mixed layers to be
                        'processed as planes in the spp, spp_gcp or cp_spp area maybe in the cp_spp_sameside area.
                        'depending on whether the mixed processed as planes layer falls within the spp area or not.
                        If pblnIncludeRefs Then
                            mLayerInfluenceList.Add(mLayerUnderTest)
                        End If
                        Exit For
                    End If
                End If

                If mLayerType = CConstants.eLAYERTYPE.SIGNAL OrElse
                IsMixedLayerProcessedAsSignal(mLayerUnderTest) Then
                    mLayerInfluenceList.Add(mLayerUnderTest)
                    If ctr = StackupRef.LayersList.Count - 1 Then Exit For
                End If
            Next
        End If

        'Sort it.
        mLayerInfluenceList.Sort()
        ' The list is ordered by layer number, not by stackup position.
        Return mLayerInfluenceList

    End Function

    ''' <summary>
    ''' Walks both ways from the structure's SignalLayer1. A mixed plane that
    ''' LayerIsStructureRefPlane reports as a reference of this structure ends the walk, and is
    ''' added only with pblnIncludeRefs. Any other mixed plane counts as influenced and the walk
    ''' continues. Record types other than PLANE, SIGNAL and MIXED match no Case
    ''' and are passed over. If the signal layer is not found, the walk starts from the bottom
    ''' record.
    ''' </summary>
    Public Function Get_Layers_Of_Influence_Style1M_Only(ByVal pintStrcutureIndex As Integer, Optional ByVal pblnIncludeRefs As Boolean = False) As List(Of Integer)

        'This function returns a sorted integer list of layers which are affected by a stripline structure.
        'Mixed layer processed as planes are not allowed in the affected region for style 1M
        'pblnIncludeRefs:  Optional (defaults to false).  If true, then the two plane layers which bracket the
        'signal layer is included in the collection which is returned
        Dim mLayerList As List(Of Integer) = New List(Of Integer)
        Dim mSignalLayer As Integer = ImpStructuresRef.StructuresUsedList(pintStrcutureIndex).SignalLayer1
        Dim mIntL0 As Integer = 0 'The Stackup index of mSignalLayer
        Dim mLayerUnderTest As Integer    'Either a reference plane layer or a signal layer

        'Find the starting point for the cross section (the first signal layer)
        For ctr As Integer = 0 To StackupRef.LayersList.Count - 1
            If mSignalLayer = StackupRef.LayersList(ctr).LayerNumber Then
                mIntL0 = ctr
                Exit For
            End If
        Next

        'include the starting reference or mixed record layer
        mLayerList.Add(mSignalLayer)

        'Look from the startng point down towards the bottom.
        If mIntL0 > 0 Then
            For ctr As Integer = CInt(mIntL0 - 1) To 0 Step -1
                'Get the assocaited layer with this Stackup record
                mLayerUnderTest = StackupRef.LayersList(ctr).LayerNumber
                Select Case StackupRef.LayersList(ctr).LayerType
                    Case CConstants.eLAYERTYPE.PLANE
                        If pblnIncludeRefs Then
                            'Used to asscoiate a component with a probe.
                            mLayerList.Add(mLayerUnderTest)
                        End If
                        Exit For
                    Case CConstants.eLAYERTYPE.SIGNAL
                        mLayerList.Add(mLayerUnderTest)
                        If ctr = 0 Then Exit For 'Belt and suspenders ... Probably never happens
                    Case CConstants.eLAYERTYPE.MIXED

                        If LayerIsStructureRefPlane(mLayerUnderTest, pintStrcutureIndex) Then
                            If pblnIncludeRefs Then
                                'Used to asscoiate a component with a probe.
                                mLayerList.Add(mLayerUnderTest)
                            End If
                            Exit For
                        Else
                            mLayerList.Add(mLayerUnderTest)
                            If ctr = 0 Then Exit For 'Belt and suspenders ... Probably never happens
                        End If

                End Select
            Next
        End If

        'Now look from the startng point up towards the top.
        If mIntL0 < StackupRef.LayersList.Count - 1 Then
            'Fetch influence layers between the mItemp(0) and the outermost top signal layer for the trace
            For ctr As Integer = CInt(mIntL0 + 1) To StackupRef.LayersList.Count - 1
                'Get the assocaited layer with this Stackup record
                mLayerUnderTest = StackupRef.LayersList(ctr).LayerNumber
                Select Case StackupRef.LayersList(ctr).LayerType
                    Case CConstants.eLAYERTYPE.PLANE
                        If pblnIncludeRefs Then
                            'Used to asscoiate a component with a probe.
                            mLayerList.Add(mLayerUnderTest)
                        End If
                        Exit For
                    Case CConstants.eLAYERTYPE.SIGNAL
                        mLayerList.Add(mLayerUnderTest)
                        If ctr = StackupRef.LayersList.Count - 1 Then Exit For
                    Case CConstants.eLAYERTYPE.MIXED
                        If LayerIsStructureRefPlane(mLayerUnderTest, pintStrcutureIndex) Then
                            If pblnIncludeRefs Then
                                'Used to asscoiate a component with a probe.
                                mLayerList.Add(mLayerUnderTest)
                            End If
                            Exit For
                        Else
                            mLayerList.Add(mLayerUnderTest)
                            If ctr = StackupRef.LayersList.Count - 1 Then Exit For
                        End If
                End Select
            Next
        End If

        'Sort it.
        mLayerList.Sort()

        Return mLayerList

    End Function

    ''' <summary>
    ''' Works like the Style1M walk but has no pblnIncludeRefs. PLANE records and reference
    ''' mixed planes end the walk without being added, and a mixed plane in the first or last
    ''' stackup record is never added.
    ''' </summary>
    Public Function Get_Layers_Of_Influence_Style_DeltaL4_Only(ByVal pintStrcutureIndex As Integer) As List(Of Integer)

        'The same as (Get_Layer_List_Of_Influence_Structure) except does not include inner signal layers (on the other
        'side of the refernce plane) even if pblnIncludeRefs is true.

        Dim mLayerList As List(Of Integer) = New List(Of Integer)
        Dim mSignalLayer As Integer = ImpStructuresRef.StructuresUsedList(pintStrcutureIndex).SignalLayer1
        Dim mIntL0 As Integer = 0 'The stackup index of mSignalLayer
        Dim mLayerUnderTest As Integer 'The layer associated with the Stackup index

        'Find the starting point for the cross section (the first signal layer)
        For ctr As Integer = 0 To StackupRef.LayersList.Count - 1
            If mSignalLayer = StackupRef.LayersList(ctr).LayerNumber Then
                mIntL0 = ctr
                Exit For
            End If
        Next

        'include the starting reference or mixed record layer
        mLayerList.Add(mSignalLayer)

        If mIntL0 > 0 Then
            'Look below the Signal Layer
            For ctr As Integer = CInt(mIntL0 - 1) To 0 Step -1
                'Get the assocaited layer with this Stackup record
                mLayerUnderTest = StackupRef.LayersList(ctr).LayerNumber
                Select Case StackupRef.LayersList(ctr).LayerType
                    Case CConstants.eLAYERTYPE.PLANE
                        Exit For
                    Case CConstants.eLAYERTYPE.SIGNAL
                        mLayerList.Add(mLayerUnderTest)
                        If ctr = 0 Then Exit For 'Belt and suspenders ... Probably never happens
                    Case CConstants.eLAYERTYPE.MIXED
                        ' A mixed plane in the bottom record ends the walk unadded, even when it
                        ' is not a reference plane of this structure.
                        If ctr = 0 OrElse LayerIsStructureRefPlane(mLayerUnderTest, pintStrcutureIndex) Then
                            Exit For
                        Else
                            mLayerList.Add(mLayerUnderTest)
                        End If
                End Select
            Next
        End If

        If Not mIntL0 >= StackupRef.LayersList.Count - 1 Then
            'Look above the Signal Layer
            For ctr As Integer = CInt(mIntL0 + 1) To StackupRef.LayersList.Count - 1
                'Get the assocaited layer with this Stackup record
                mLayerUnderTest = StackupRef.LayersList(ctr).LayerNumber
                Select Case StackupRef.LayersList(ctr).LayerType
                    Case CConstants.eLAYERTYPE.PLANE
                        Exit For
                    Case CConstants.eLAYERTYPE.SIGNAL
                        mLayerList.Add(mLayerUnderTest)
                        If ctr = StackupRef.LayersList.Count - 1 Then Exit For
                    Case CConstants.eLAYERTYPE.MIXED
                        If ctr = StackupRef.LayersList.Count - 1 OrElse LayerIsStructureRefPlane(mLayerUnderTest, pintStrcutureIndex) Then
                            Exit For
                        Else
                            mLayerList.Add(mLayerUnderTest)
                        End If
                End Select
            Next
        End If

        'Sort it.
        mLayerList.Sort()
        Return mLayerList

    End Function

    'Slave of *Generate_CopperThievingKeepOut_Regions_PhysicalLayerList
    Private Function GetRegionSubsetForInfluenceLayers(pLayerInfluenceList As List(Of Integer)) As List(Of CCouponCopperThieving_Keepout)

        'Returns a subset of ChildRegionMasterList (On each paternt areas within the layer influence list)
        Dim mChildRegionDestinationList As List(Of CCouponCopperThieving_Keepout) = New List(Of CCouponCopperThieving_Keepout)
        Dim mLayerUnderTest As Integer

        ' Results are grouped in the order of pLayerInfluenceList, then in master list order
        ' within each layer. A layer number listed twice yields its keep-outs twice, and a layer
        ' with no keep-outs adds nothing.
        For pLayer As Integer = 0 To pLayerInfluenceList.Count - 1
            mLayerUnderTest = pLayerInfluenceList.Item(pLayer)

            For jindex As Integer = 0 To CopperThievingKeepOut_RegionMasterList.Count - 1
                If CopperThievingKeepOut_RegionMasterList.Item(jindex).LayerNumber = mLayerUnderTest Then
                    mChildRegionDestinationList.Add(CopperThievingKeepOut_RegionMasterList(jindex))
                End If
            Next
        Next

        Return mChildRegionDestinationList

    End Function

    'Slave of *Generate_CopperThievingKeepOut_Regions_PhysicalLayerList
    Private Sub Transform_Region_Thou_Scale(ByRef pKeepOutRegion As Region)

        ' The region is scaled in place about the origin, so position changes as well as size. The
        ' factors are MM 39.3701, MICRONS 0.0393701, MILS 1 and INCH 1000, the same scale
        ' Generate_Copper_Thieving_For_Layers applies to the thieving pad rectangles tested against
        ' these regions. For example, a 2 by 2 mm square at (1, 1) becomes 78.74 by 78.74 at
        ' (39.37, 39.37) under MM. A Units value with no Case leaves the region unchanged.
        Dim mTransformMatrix As Drawing2D.Matrix

        'All rectangles (regions) are built in the local units specified by the user (on the
        'stackup page); pKeepoutRegion is transformed to thou scale (1 thou = .001 inch).
        Select Case Units
            Case Metrics.CUnits.eUNITS.MM
                mTransformMatrix = New Drawing2D.Matrix(39.3701, 0, 0, 39.3701, 0, 0)
                pKeepOutRegion.Transform(mTransformMatrix)
            Case Metrics.CUnits.eUNITS.MICRONS
                mTransformMatrix = New Drawing2D.Matrix(0.0393701, 0, 0, 0.0393701, 0, 0)
                pKeepOutRegion.Transform(mTransformMatrix)
            Case Metrics.CUnits.eUNITS.MILS
                ' The identity matrix leaves the region as built.
                mTransformMatrix = New Drawing2D.Matrix(1, 0, 0, 1, 0, 0)
                pKeepOutRegion.Transform(mTransformMatrix)
            Case Metrics.CUnits.eUNITS.INCH
                mTransformMatrix = New Drawing2D.Matrix(1000, 0, 0, 1000, 0, 0)
                pKeepOutRegion.Transform(mTransformMatrix)
        End Select

    End Sub

#End Region

#End Region

End Class
