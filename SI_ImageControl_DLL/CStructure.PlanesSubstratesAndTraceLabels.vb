' Builds the geometry of a layered cross-section drawing: a vertical stack of substrates centred
' on the draw surface, ground planes above and below it, two stacked coating outlines that follow
' the traces and ground strips, and dimension labels for substrate height, substrate text, trace
' widths and trace spacing. CreateSubstrates fills _substrate first, and the ground, coating and
' label methods then read positions from its first element and from UBound - 1. They use UBound -
' 1 because each array here is filled by writing its top slot and then growing it by one, which
' leaves one unfilled slot at the end. The label methods append CParamLabel objects to _parameter
' in the same write-then-grow way, and they and the coating method read _trace and
' _groundStripWaveguide, which must already hold placed shapes. StructureIsInverted, StructureType
' and TraceIsInverted decide on which side of the stack each piece goes.
Option Explicit On

Imports System.Drawing.Drawing2D
Imports SI_ImageControl_DLL.MConstants

Partial Public Class CStructure
#Region "Variables"

	'Defining general Properties
#End Region

#Region "Methods"
	''' <summary>
	''' Builds two 16-point coating outlines. The first runs along the substrate's outer edge and
	''' then back across the last ground strip, the last trace, the first trace and the first ground
	''' strip, with each vertex pushed off by the coating thickness. The second repeats every point
	''' of the first shifted by one more thickness, so the two layers stack. _substrate, _trace and
	''' _groundStripWaveguide must already be filled.
	''' </summary>
	Private Sub Create_Dual_Coating_DifferentialCoplanarWaveguide()
		Dim pctGroundCoating As CGroundStripWaveguide
		Dim pctLastGroundCoating As CGroundStripWaveguide
		Dim pctTraceCoating As CTrace
		Dim pctLastTraceCoating As CTrace
		Dim pptStartCoatingPoint As PointF
		Dim pptStartSecondCoatingPoint As PointF
		Dim psngCoatingWidth As Single
		Dim psngCoatingHeight As Single
		Dim sngTraceXOffset As Single
		Dim sngTraceYOffset As Single
		Dim sngGroundXOffset As Single
		Dim sngGroundYOffset As Single
		Dim pptTraceCoatingOffset As PointF
		Dim pptGroundCoatingOffset As PointF

		' The first and last element of each array are the outermost shapes the outline wraps
		' around; the last ones are visited first so the polygon goes round in one direction.
		pctGroundCoating = _groundStripWaveguide(LBound(_groundStripWaveguide))
		pctLastGroundCoating = _groundStripWaveguide(UBound(_groundStripWaveguide))
		pctTraceCoating = _trace(LBound(_trace))
		pctLastTraceCoating = _trace(UBound(_trace))

		' The coating spans the full width of the first substrate, and its thickness is a fixed
		' multiple of the first trace's height, made positive here so that its sign can be chosen
		' below from the orientation.
		psngCoatingWidth = _substrate(LBound(_substrate)).SubstrateWidth
		psngCoatingHeight = Math.Abs(_trace(LBound(_trace)).TraceHeight * sngCOATINGHEIGHT_FACTOR)

		' Both offset helpers get the positive thickness, before any sign flip, and each returns a
		' pair whose X and Y parts are used separately as horizontal shifts below.
		pptTraceCoatingOffset = CalculateTraceCoatingOffsets(psngCoatingHeight)
		sngTraceXOffset = pptTraceCoatingOffset.X
		sngTraceYOffset = pptTraceCoatingOffset.Y

		pptGroundCoatingOffset = CalculateGroudStripCoatingOffsets(psngCoatingHeight)
		sngGroundXOffset = pptGroundCoatingOffset.X
		sngGroundYOffset = pptGroundCoatingOffset.Y

		' Screen Y grows downward. For a standard structure the thickness is negated, so adding it
		' moves every vertex up over the top substrate. An inverted one starts at the bottom edge
		' of the last filled substrate (UBound - 1), and the positive thickness moves vertices
		' down. Example: product 2, standard structure, a vertex at Y 100 ends at 98.
		If StructureIsInverted = False Then
			pptStartCoatingPoint = _substrate(LBound(_substrate)).TopLeft
			psngCoatingHeight = -psngCoatingHeight
		Else
			pptStartCoatingPoint.X = _substrate(UBound(_substrate) - 1).TopLeft.X
			pptStartCoatingPoint.Y = _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight
		End If

		' Sixteen points: three on the substrate edge, two from the last ground strip, four from
		' each trace and three from the first ground strip.
		Dim pptCoatingRec(15) As PointF

		pptCoatingRec(0) = pptStartCoatingPoint
		' Points 1 and 2 form the far side: across the coating width, then down or up to the last
		' ground strip's height plus the thickness.
		pptCoatingRec(1).X = pptStartCoatingPoint.X + psngCoatingWidth
		pptCoatingRec(1).Y = pptStartCoatingPoint.Y
		pptCoatingRec(2).X = pptStartCoatingPoint.X + psngCoatingWidth
		pptCoatingRec(2).Y = pptStartCoatingPoint.Y + pctLastGroundCoating.GroundWaveguideHeight + psngCoatingHeight
		' From here the outline follows the shapes back toward the start: last ground strip
		' vertices 3 and 0, last trace vertices 1, 2, 3 and 0, the first trace likewise, then
		' first ground strip vertices 1, 2 and 3. Each X is moved left or right by one component
		' of the matching offset pair, and each Y by the signed thickness.
		pptCoatingRec(3).X = pctLastGroundCoating.Vertices(3).X - sngGroundYOffset
		pptCoatingRec(3).Y = pctLastGroundCoating.Vertices(3).Y + psngCoatingHeight
		pptCoatingRec(4).X = pctLastGroundCoating.Vertices(0).X - sngGroundXOffset
		pptCoatingRec(4).Y = pctLastGroundCoating.Vertices(0).Y + psngCoatingHeight
		pptCoatingRec(5).X = pctLastTraceCoating.Vertices(1).X + sngTraceXOffset
		pptCoatingRec(5).Y = pctLastTraceCoating.Vertices(1).Y + psngCoatingHeight
		pptCoatingRec(6).X = pctLastTraceCoating.Vertices(2).X + sngTraceYOffset
		pptCoatingRec(6).Y = pctLastTraceCoating.Vertices(2).Y + psngCoatingHeight
		pptCoatingRec(7).X = pctLastTraceCoating.Vertices(3).X - sngTraceYOffset
		pptCoatingRec(7).Y = pctLastTraceCoating.Vertices(3).Y + psngCoatingHeight
		pptCoatingRec(8).X = pctLastTraceCoating.Vertices(0).X - sngTraceXOffset
		pptCoatingRec(8).Y = pctLastTraceCoating.Vertices(0).Y + psngCoatingHeight
		pptCoatingRec(9).X = pctTraceCoating.Vertices(1).X + sngTraceXOffset
		pptCoatingRec(9).Y = pctTraceCoating.Vertices(1).Y + psngCoatingHeight
		pptCoatingRec(10).X = pctTraceCoating.Vertices(2).X + sngTraceYOffset
		pptCoatingRec(10).Y = pctTraceCoating.Vertices(2).Y + psngCoatingHeight
		pptCoatingRec(11).X = pctTraceCoating.Vertices(3).X - sngTraceYOffset
		pptCoatingRec(11).Y = pctTraceCoating.Vertices(3).Y + psngCoatingHeight
		pptCoatingRec(12).X = pctTraceCoating.Vertices(0).X - sngTraceXOffset
		pptCoatingRec(12).Y = pctTraceCoating.Vertices(0).Y + psngCoatingHeight
		pptCoatingRec(13).X = pctGroundCoating.Vertices(1).X + sngGroundXOffset
		pptCoatingRec(13).Y = pctGroundCoating.Vertices(1).Y + psngCoatingHeight
		pptCoatingRec(14).X = pctGroundCoating.Vertices(2).X + sngGroundYOffset
		pptCoatingRec(14).Y = pctGroundCoating.Vertices(2).Y + psngCoatingHeight
		' The closing point gets no X shift, so the outline ends directly over the first ground
		' strip's vertex 3.
		pptCoatingRec(15).X = pctGroundCoating.Vertices(3).X
		pptCoatingRec(15).Y = pctGroundCoating.Vertices(3).Y + psngCoatingHeight

		'------------------------------------------
		_coating1 = New CCoating(pptCoatingRec, psngCoatingHeight, WireFrame, False)

		' The second layer starts at the first layer's closing X and at the height of its point
		' 13.
		pptStartSecondCoatingPoint.X = pptCoatingRec(15).X
		pptStartSecondCoatingPoint.Y = pptCoatingRec(13).Y

		' Each point of the second outline is the matching point of the first moved by one more
		' thickness. With a standard structure and thickness -2, a first-layer Y of 98 becomes 96.
		' The X shifts alternate between the two ground offset components, and points 2 and 15
		' keep the first layer's X.
		Dim pptSecondCoatingRec(15) As PointF
		pptSecondCoatingRec(0) = pptStartSecondCoatingPoint
		' Point 1 is rebuilt from the new start instead of being copied, so the second layer's
		' edge runs a full substrate width from point 15's X.
		pptSecondCoatingRec(1).X = pptStartSecondCoatingPoint.X + psngCoatingWidth
		pptSecondCoatingRec(1).Y = pptStartSecondCoatingPoint.Y
		pptSecondCoatingRec(2).X = pptCoatingRec(2).X
		pptSecondCoatingRec(2).Y = pptCoatingRec(2).Y + psngCoatingHeight
		pptSecondCoatingRec(3).X = pptCoatingRec(3).X - sngGroundXOffset
		pptSecondCoatingRec(3).Y = pptCoatingRec(3).Y + psngCoatingHeight
		pptSecondCoatingRec(4).X = pptCoatingRec(4).X - sngGroundYOffset
		pptSecondCoatingRec(4).Y = pptCoatingRec(4).Y + psngCoatingHeight
		pptSecondCoatingRec(5).X = pptCoatingRec(5).X + sngGroundYOffset
		pptSecondCoatingRec(5).Y = pptCoatingRec(5).Y + psngCoatingHeight
		pptSecondCoatingRec(6).X = pptCoatingRec(6).X + sngGroundXOffset
		pptSecondCoatingRec(6).Y = pptCoatingRec(6).Y + psngCoatingHeight
		pptSecondCoatingRec(7).X = pptCoatingRec(7).X - sngGroundXOffset
		pptSecondCoatingRec(7).Y = pptCoatingRec(7).Y + psngCoatingHeight
		pptSecondCoatingRec(8).X = pptCoatingRec(8).X - sngGroundYOffset
		pptSecondCoatingRec(8).Y = pptCoatingRec(8).Y + psngCoatingHeight
		pptSecondCoatingRec(9).X = pptCoatingRec(9).X + sngGroundYOffset
		pptSecondCoatingRec(9).Y = pptCoatingRec(9).Y + psngCoatingHeight
		pptSecondCoatingRec(10).X = pptCoatingRec(10).X + sngGroundXOffset
		pptSecondCoatingRec(10).Y = pptCoatingRec(10).Y + psngCoatingHeight
		pptSecondCoatingRec(11).X = pptCoatingRec(11).X - sngGroundXOffset
		pptSecondCoatingRec(11).Y = pptCoatingRec(11).Y + psngCoatingHeight
		pptSecondCoatingRec(12).X = pptCoatingRec(12).X - sngGroundYOffset
		pptSecondCoatingRec(12).Y = pptCoatingRec(12).Y + psngCoatingHeight
		pptSecondCoatingRec(13).X = pptCoatingRec(13).X + sngGroundYOffset
		pptSecondCoatingRec(13).Y = pptCoatingRec(13).Y + psngCoatingHeight
		pptSecondCoatingRec(14).X = pptCoatingRec(14).X + sngGroundXOffset
		pptSecondCoatingRec(14).Y = pptCoatingRec(14).Y + psngCoatingHeight
		pptSecondCoatingRec(15).X = pptCoatingRec(15).X
		pptSecondCoatingRec(15).Y = pptCoatingRec(15).Y + psngCoatingHeight
		'--------------------------------------------------------------------
		_coating2 = New CCoating(pptSecondCoatingRec, psngCoatingHeight, WireFrame, True)

	End Sub

	''' <summary>
	''' Create method for creating upper ground plane
	''' </summary>
	Private Sub CreateUpperGround(ByVal pblnHatching As Boolean)
		Dim psngGroundWidth As Single
		Dim psngGroundHeight As Single
		Dim pptCorner_TopLeft As PointF
		Dim psngCorner_TopLeft_y As Single

		' Width matches the first substrate, and thickness is one fourteenth of the whole stack's
		' height. For example, 3 substrates of height 70 give 210 / 14 = 15.
		psngGroundWidth = _substrate(LBound(_substrate)).SubstrateWidth
		psngGroundHeight = (_substrate(LBound(_substrate)).SubstrateHeight * TotalSubstrates) / 14

		'Calculation of the upper ground position  
		If Me.StructureIsInverted = True Then
			' for inverted structures: y-axis shows upwards, ySingle coordinate = bottom
			psngCorner_TopLeft_y = _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight
		Else
			' for standard structures: ySingle coordinate is dependent on substrate position
			psngCorner_TopLeft_y = _substrate(LBound(_substrate)).TopLeft.Y - psngGroundHeight
		End If

		' The left edge lines up with the first substrate. In the standard case the plane's bottom
		' edge touches the first substrate's top; in the inverted case its top edge touches the
		' last filled substrate's bottom.
		pptCorner_TopLeft.X = _substrate(LBound(_substrate)).TopLeft.X
		pptCorner_TopLeft.Y = psngCorner_TopLeft_y

		UpperGround = New CGroundPlane(psngGroundWidth, psngGroundHeight, pptCorner_TopLeft, Me.WireFrame, pblnHatching)
	End Sub

	''' <summary>
	''' Create method for creating lower ground plane
	''' </summary>
	Private Sub CreateLowerGround(ByVal pblnHatching As Boolean)
		Dim psngGroundWidth As Single
		Dim psngGroundHeight As Single
		Dim pptCorner_TopLeft As PointF
		Dim psngCorner_TopLeft_y As Single

		' Mirrors CreateUpperGround but is sized from the last filled substrate (UBound - 1,
		' because CreateSubstrates leaves the top slot unfilled), with the same
		' one-fourteenth-of-stack thickness.
		psngGroundWidth = _substrate(UBound(_substrate) - 1).SubstrateWidth
		psngGroundHeight = (_substrate(UBound(_substrate) - 1).SubstrateHeight * TotalSubstrates) / 14

		'Calculation of the lower ground position  
		If Me.StructureIsInverted = True Then
			' for inverted structures: y-axis shows upwards, ySingle coordinate = bottom
			psngCorner_TopLeft_y = _substrate(LBound(_substrate)).TopLeft.Y - psngGroundHeight
		Else
			' for standard structures: ySingle coordinate is dependent on substrate position
			psngCorner_TopLeft_y = _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight
		End If

		' The plane goes just below the last substrate in the standard case and just above the
		' first substrate when inverted, so the upper and lower grounds swap sides with inversion.
		pptCorner_TopLeft.X = _substrate(UBound(_substrate) - 1).TopLeft.X
		pptCorner_TopLeft.Y = psngCorner_TopLeft_y

		LowerGround = New CGroundPlane(psngGroundWidth, psngGroundHeight, pptCorner_TopLeft, Me.WireFrame, pblnHatching)
	End Sub

	''' <summary>
	''' Create Method for creating the Substrates for every Structure
	''' </summary>
	''' <param name="psngIndividualSubstrateHeight">Height of the Substrate</param>
	''' <param name="psngIndividualSubstrateWidth">Width of the Substrate</param>
	Private Sub CreateSubstrates(ByVal psngIndividualSubstrateHeight As Single, _
				ByVal psngIndividualSubstrateWidth As Single)
		' Stacks TotalSubstrates equal substrates from top to bottom, starting at a point that
		' centres the stack on _szeDrawSurface. Each new substrate goes into the current top slot
		' of _substrate, and the array then grows by one. So _substrate must already have at least
		' one slot on entry, and it ends with one unfilled slot after the last substrate.
		Dim pptMillimeterStartAufpunkt As New PointF
		Dim pptInvertedStartAufpunkt As New PointF
		Dim pptBroadsideStartAufpunkt As New PointF
		Dim i As Integer
		Dim j As Integer

		'Calculate Startcoordinates
		pptMillimeterStartAufpunkt.X = _szeDrawSurface.Width / 2
		pptMillimeterStartAufpunkt.Y = _szeDrawSurface.Height / 2

		' Start X centres the stack horizontally; start Y centres it vertically and then moves it
		' 10 down. Example: a 400 x 300 surface, width 200, height 40 and 3 substrates give X =
		' 200 - 100 = 100 and Y = 150 - 60 + 10 = 100.
		pptInvertedStartAufpunkt.X = pptMillimeterStartAufpunkt.X - ((psngIndividualSubstrateWidth) / 2)
		pptInvertedStartAufpunkt.Y = pptMillimeterStartAufpunkt.Y - (TotalSubstrates * (psngIndividualSubstrateHeight) / 2) + 10

		' Same start as above; only the broadside loop advances this copy.
		pptBroadsideStartAufpunkt.X = pptMillimeterStartAufpunkt.X - ((psngIndividualSubstrateWidth) / 2)
		pptBroadsideStartAufpunkt.Y = pptMillimeterStartAufpunkt.Y - (TotalSubstrates * (psngIndividualSubstrateHeight) / 2) + 10

		' Broadside: loops from TotalSubstrates down to 1, placing each substrate below the
		' previous one with intSUBSTRATE_BROADSIDETRACK as its fifth argument. The number passed
		' is i - (BroadsideSubstrates - 1), with two exceptions: i = TotalSubstrates -
		' BroadsideSubstrates keeps i (unless it is 1), and the lowest one, i = 1, gets
		' BroadsideSubstrates.
		If StructureType = eStructureType.BROADSIDE Then
			Dim intNumberShift As Integer
			intNumberShift = BroadsideSubstrates - 1

			For i = TotalSubstrates To 1 Step -1
				'check if it is the last upper substrate
				If i = TotalSubstrates - BroadsideSubstrates And i <> 1 Then
					_substrate(UBound(_substrate)) = New CSubstrate(CShort(i), psngIndividualSubstrateWidth, _
									psngIndividualSubstrateHeight, pptBroadsideStartAufpunkt, intSUBSTRATE_BROADSIDETRACK, Me.WireFrame)
				ElseIf i = 1 Then
					'check if it is the lowest substrate
					_substrate(UBound(_substrate)) = New CSubstrate(CShort(BroadsideSubstrates), psngIndividualSubstrateWidth, _
							psngIndividualSubstrateHeight, pptBroadsideStartAufpunkt, intSUBSTRATE_BROADSIDETRACK, Me.WireFrame)
				Else
					_substrate(UBound(_substrate)) = New CSubstrate(CShort(i - intNumberShift), psngIndividualSubstrateWidth, _
									psngIndividualSubstrateHeight, pptBroadsideStartAufpunkt, intSUBSTRATE_BROADSIDETRACK, Me.WireFrame)
				End If

				' The next substrate starts exactly one height lower, so the stack has no gaps.
				pptBroadsideStartAufpunkt.Y = pptBroadsideStartAufpunkt.Y + psngIndividualSubstrateHeight
				' Growing after each write makes the next substrate land in a fresh top slot.
				ReDim Preserve _substrate(UBound(_substrate) + 1)
			Next

		Else
			'------------------------------------------------------------------
			'Construct substrates 
			If Me.StructureIsInverted = True Then
				' Inverted: numbers run from 1 at the top down to TotalSubstrates. The fifth
				' argument is 1 for numbers below SubstratesAbove and 0 otherwise.
				For i = 1 To TotalSubstrates
					If i < SubstratesAbove Then
						_substrate(UBound(_substrate)) = New CSubstrate(CShort(i), psngIndividualSubstrateWidth, _
												psngIndividualSubstrateHeight, pptInvertedStartAufpunkt, 1, Me.WireFrame)
					Else
						_substrate(UBound(_substrate)) = New CSubstrate(CShort(i), psngIndividualSubstrateWidth, _
												psngIndividualSubstrateHeight, pptInvertedStartAufpunkt, 0, Me.WireFrame)
					End If

					pptInvertedStartAufpunkt.Y = pptInvertedStartAufpunkt.Y + psngIndividualSubstrateHeight

					ReDim Preserve _substrate(UBound(_substrate) + 1)
				Next
			Else
				' Standard: same layout and same SubstratesAbove test, but numbering runs from
				' TotalSubstrates at the top down to 1 at the bottom, the opposite direction from
				' the inverted case.
				For j = TotalSubstrates To 1 Step -1
					If j < SubstratesAbove Then
						_substrate(UBound(_substrate)) = New CSubstrate(CShort(j), psngIndividualSubstrateWidth, _
												psngIndividualSubstrateHeight, pptInvertedStartAufpunkt, 1, Me.WireFrame)
					Else
						_substrate(UBound(_substrate)) = New CSubstrate(CShort(j), psngIndividualSubstrateWidth, _
												psngIndividualSubstrateHeight, pptInvertedStartAufpunkt, 0, Me.WireFrame)
					End If

					pptInvertedStartAufpunkt.Y = pptInvertedStartAufpunkt.Y + psngIndividualSubstrateHeight

					ReDim Preserve _substrate(UBound(_substrate) + 1)
				Next
			End If
		End If
	End Sub

	''' <summary>
	''' creates a paramlabel to the parent structure and stores it in the array
	''' </summary>
	''' <param name="pstrLabel">label text</param>
	''' <param name="pCurrentSubstrate">substrate the label is located at</param>
	''' <param name="pgrfGraphics">required for calculation of text size and marks</param>
	Private Sub CreateLabel_SubstrateH(ByVal pstrLabel As String, ByRef pCurrentSubstrate As CSubstrate, _
														ByRef pgrfGraphics As Graphics)
		' Builds a height dimension left of the substrate: dashed extension lines from its
		' top-left and bottom-left corners, a vertical double arrow between them, and text
		' vertically centred on the substrate.
		Dim pszeLabel As SizeF = New SizeF
		Dim pptPoint As PointF
		Dim pudt0 As udtLineCoordinateType
		Dim pudt1 As udtLineCoordinateType
		Dim pudtLine(0) As udtLineCoordinateType

		pszeLabel = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont) 'size of label text

		' Text X is half the label width left of the substrate edge, and the dashed lines stop at
		' that X. Example: TopLeft (100, 100), height 40 and a 20 x 10 label give point (90, 115).
		pptPoint.X = pCurrentSubstrate.TopLeft.X - pszeLabel.Width / 2
		pptPoint.Y = pCurrentSubstrate.TopLeft.Y + pCurrentSubstrate.SubstrateHeight / 2 - pszeLabel.Height / 2

		pudt0._pntStart = pCurrentSubstrate.TopLeft
		pudt0._pntEnd.X = pptPoint.X
		pudt0._pntEnd.Y = pCurrentSubstrate.TopLeft.Y
		pudt0._intLineStyle = eLineStyles.DASHLINE

		pudt1._pntStart.X = pCurrentSubstrate.TopLeft.X
		pudt1._pntStart.Y = pCurrentSubstrate.TopLeft.Y + pCurrentSubstrate.SubstrateHeight
		pudt1._pntEnd.X = pptPoint.X
		pudt1._pntEnd.Y = pCurrentSubstrate.TopLeft.Y + pCurrentSubstrate.SubstrateHeight
		pudt1._intLineStyle = eLineStyles.DASHLINE

		pudtLine(UBound(pudtLine))._pntStart.X = pptPoint.X
		' The arrow is inset by 1 at each end, so for height 40 it runs from Y 101 to 139.
		pudtLine(UBound(pudtLine))._pntStart.Y = pCurrentSubstrate.TopLeft.Y + 1
		pudtLine(UBound(pudtLine))._pntEnd.X = pptPoint.X
		pudtLine(UBound(pudtLine))._pntEnd.Y = pCurrentSubstrate.TopLeft.Y + pCurrentSubstrate.SubstrateHeight - 1
		pudtLine(UBound(pudtLine))._intLineStyle = eLineStyles.SOLID_DOUBLEARROWCAP

		' The label is written to the current top slot of _parameter and the array then grows by
		' one. So _parameter must be allocated before the first label, and after each call it ends
		' with one unfilled slot.
		_parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pptPoint, pudt0, pudt1, pudtLine, _
				_sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
		ReDim Preserve _parameter(UBound(_parameter) + 1)
	End Sub

	''' <summary>
	''' creates a paramlabel to the parent structure and stores it in the array
	''' </summary>
	''' <param name="pstrLabel">label text</param>
	''' <param name="pCurrentSubstrate">substrate the label is located at</param>
	''' <param name="pgrfGraphics">required for calculation of text size and marks</param>
	Private Sub CreateLabel_SubstrateEr(ByVal pstrLabel As String, ByRef pCurrentSubstrate As CSubstrate, _
														ByRef pgrfGraphics As Graphics)
		' Places text only, with no dimension lines, inside the substrate: one tenth of its width
		' from the left edge and vertically centred. Example: TopLeft (100, 100), width 200,
		' height 40 and text height 10 give point (120, 115).
		Dim pszeLabel As SizeF = New SizeF
		Dim pptPoint As PointF

		pszeLabel = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont) 'size of label text

		pptPoint.X = pCurrentSubstrate.TopLeft.X + pCurrentSubstrate.SubstrateWidth / 10
		pptPoint.Y = pCurrentSubstrate.TopLeft.Y + pCurrentSubstrate.SubstrateHeight / 2 - pszeLabel.Height / 2

		' Uses the text-only CParamLabel constructor, appended with the same write-then-grow step
		' as the other labels.
		_parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pptPoint, pgrfGraphics)
		ReDim Preserve _parameter(UBound(_parameter) + 1)
	End Sub

	''' <summary>
	''' creates a paramlabel to the parent structure and stores it in the array
	''' </summary>
	''' <param name="pstrLabel">label text</param>
	''' <param name="pSubstrateArray">array of substrates to determine most outer substrate</param>
	''' <param name="pCurrentTrace">trace the label is located at</param>
	''' <param name="pgrfGraphics">required for calculation of text size and marks</param>
	Private Sub CreateLabel_TraceW1(ByVal pstrLabel As String, ByRef pCurrentTrace As CTrace, _
										ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As Graphics)
		Dim pszeLabel As SizeF = New SizeF
		Dim pptPoint As PointF
		Dim pudt0 As udtLineCoordinateType
		Dim pudt1 As udtLineCoordinateType
		Dim pudtLine(0) As udtLineCoordinateType
		Dim PYCoordinateSubstrate As Single
		Dim PYCoordinateSubstrateHalf As Single


		' Picks a stack edge and a distance from it so the width label sits outside the stack.
		' Stack height is taken as TotalSubstrates times the last filled substrate's height.
		' Inverted non-broadside structures use 0.25 of it; the rest use 0.38 above the top or 0.2
		' below the bottom. Because of AndAlso, broadside structures take the second branch even
		' when StructureIsInverted is set.
		If StructureIsInverted = True AndAlso StructureType <> eStructureType.BROADSIDE Then
			If TraceIsInverted Then
				PYCoordinateSubstrate = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
				PYCoordinateSubstrateHalf = TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.25
			Else
				PYCoordinateSubstrate = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
				PYCoordinateSubstrateHalf = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.25)
			End If
		Else
			If TraceIsInverted Then
				PYCoordinateSubstrate = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
				PYCoordinateSubstrateHalf = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.38)
			Else
				PYCoordinateSubstrate = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
				PYCoordinateSubstrateHalf = TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.2
			End If
		End If
		pszeLabel = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont) 'size of label text

		' The measured width is the lower width, between vertices 0 and 1. Example: a standard
		' structure with the trace not inverted, bottom edge 220 and 3 substrates of height 40
		' gives Y = 220 + 120 * 0.2 = 244.
		pptPoint.X = pCurrentTrace.Vertices(0).X + pCurrentTrace.LowerWidth / 2 + pszeLabel.Width / 2
		pptPoint.Y = PYCoordinateSubstrate + PYCoordinateSubstrateHalf

		pudt0._pntStart = pCurrentTrace.Vertices(0)
		pudt0._pntEnd.X = pCurrentTrace.Vertices(0).X
		' The end Y set here is replaced in every branch below.
		pudt0._pntEnd.Y = pptPoint.Y
		pudt0._intLineStyle = eLineStyles.DASHLINE

		pudt1._pntStart = pCurrentTrace.Vertices(1)
		pudt1._pntEnd.X = pCurrentTrace.Vertices(1).X
		pudt1._pntEnd.Y = pptPoint.Y
		pudt1._intLineStyle = eLineStyles.DASHLINE

		' The extension lines stop on the trace side of the text. For a label above the stack they
		' end one text height below its point; for a label below they end 0.3 text height above
		' it. Example: label Y 244, text height 10, label below: the lines end at 241.
		If StructureIsInverted = True AndAlso StructureType <> eStructureType.BROADSIDE Then
			If TraceIsInverted Then
				pudt0._pntEnd.Y = pptPoint.Y - (pszeLabel.Height * 0.3)
				pudt1._pntEnd.Y = pptPoint.Y - (pszeLabel.Height * 0.3)
			Else
				pudt0._pntEnd.Y = pptPoint.Y + pszeLabel.Height
				pudt1._pntEnd.Y = pptPoint.Y + pszeLabel.Height
			End If
		Else
			If TraceIsInverted Then
				pudt0._pntEnd.Y = pptPoint.Y + pszeLabel.Height
				pudt1._pntEnd.Y = pptPoint.Y + pszeLabel.Height
			Else
				pudt0._pntEnd.Y = pptPoint.Y - (pszeLabel.Height * 0.3)
				pudt1._pntEnd.Y = pptPoint.Y - (pszeLabel.Height * 0.3)
			End If
		End If

		' The arrow joins both extension lines at their common end Y, inset 1 from each trace
		' corner, so it spans LowerWidth - 2.
		pudtLine(UBound(pudtLine))._pntStart.X = pCurrentTrace.Vertices(0).X + 1
		pudtLine(UBound(pudtLine))._pntStart.Y = pudt0._pntEnd.Y
		pudtLine(UBound(pudtLine))._pntEnd.X = pCurrentTrace.Vertices(0).X + pCurrentTrace.LowerWidth - 1
		pudtLine(UBound(pudtLine))._pntEnd.Y = pudt0._pntEnd.Y
		pudtLine(UBound(pudtLine))._intLineStyle = eLineStyles.SOLID_DOUBLEARROWCAP

		_parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pptPoint, pudt0, pudt1, pudtLine, _
				_sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
		ReDim Preserve _parameter(UBound(_parameter) + 1)
	End Sub

	''' <summary>
	''' creates a paramlabel to the parent structure and stores it in the array
	''' </summary>
	''' <param name="pstrLabel">label text</param>
	''' <param name="pSubstrateArray">array of substrates to determine most outer substrate</param>
	''' <param name="pCurrentTrace">trace the label is located at</param>
	''' <param name="pgrfGraphics">required for calculation of text size and marks</param>
	Private Sub CreateLabel_TraceW2(ByVal pstrLabel As String, ByRef pCurrentTrace As CTrace, _
										ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As Graphics)
		Dim pszeLabel As SizeF = New SizeF
		Dim pptPoint As PointF
		Dim pudt0 As udtLineCoordinateType
		Dim pudt1 As udtLineCoordinateType
		Dim pudtLine(0) As udtLineCoordinateType
		Dim PYCoordinateSubstrate As Single
		Dim PYCoordinateSubstrateHalf As Single

		' Same scheme as CreateLabel_TraceW1, but for the upper width between vertices 3 and 2.
		' For the same flags the label uses the stack edge that W1 does not, at distances of 0.35
		' or 0.3 for inverted non-broadside structures and 0.3 or 0.38 otherwise.
		If StructureIsInverted = True AndAlso StructureType <> eStructureType.BROADSIDE Then
			If TraceIsInverted Then
				PYCoordinateSubstrate = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
				PYCoordinateSubstrateHalf = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.35)
			Else
				PYCoordinateSubstrate = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
				PYCoordinateSubstrateHalf = TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.3
			End If
		Else
			If TraceIsInverted Then
				PYCoordinateSubstrate = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
				PYCoordinateSubstrateHalf = TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.3
			Else
				PYCoordinateSubstrate = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
				PYCoordinateSubstrateHalf = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.38)
			End If
		End If
		pszeLabel = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont) 'size of label text

		' X is offset from vertex 3 by half the upper width plus half the text width.
		pptPoint.X = pCurrentTrace.Vertices(3).X + pCurrentTrace.UpperWidth / 2 + pszeLabel.Width / 2
		pptPoint.Y = PYCoordinateSubstrate + PYCoordinateSubstrateHalf

		pudt0._pntStart = pCurrentTrace.Vertices(3)
		pudt0._pntEnd.X = pCurrentTrace.Vertices(3).X
		' The 1.2-text-height end set on both lines here is overwritten in every branch below.
		pudt0._pntEnd.Y = pptPoint.Y + pszeLabel.Height * 1.2
		pudt0._intLineStyle = eLineStyles.DASHLINE

		pudt1._pntStart = pCurrentTrace.Vertices(2)
		pudt1._pntEnd.X = pCurrentTrace.Vertices(2).X
		pudt1._pntEnd.Y = pptPoint.Y + pszeLabel.Height * 1.2
		pudt1._intLineStyle = eLineStyles.DASHLINE

		' As in CreateLabel_TraceW1, the line end goes one text height below a label above the
		' stack, or 0.3 text height above a label below it.
		If StructureIsInverted = True AndAlso StructureType <> eStructureType.BROADSIDE Then
			If TraceIsInverted Then
				pudt0._pntEnd.Y = pptPoint.Y + pszeLabel.Height
				pudt1._pntEnd.Y = pptPoint.Y + pszeLabel.Height
			Else
				pudt0._pntEnd.Y = pptPoint.Y - (pszeLabel.Height * 0.3)
				pudt1._pntEnd.Y = pptPoint.Y - (pszeLabel.Height * 0.3)
			End If
		Else
			If TraceIsInverted Then
				pudt0._pntEnd.Y = pptPoint.Y - (pszeLabel.Height * 0.3)
				pudt1._pntEnd.Y = pptPoint.Y - (pszeLabel.Height * 0.3)
			Else
				pudt0._pntEnd.Y = pptPoint.Y + pszeLabel.Height
				pudt1._pntEnd.Y = pptPoint.Y + pszeLabel.Height
			End If
		End If

		' The arrow runs from vertex 3 to vertex 2, with each end pulled in by 1.
		pudtLine(UBound(pudtLine))._pntStart.X = pCurrentTrace.Vertices(3).X + 1
		pudtLine(UBound(pudtLine))._pntStart.Y = pudt0._pntEnd.Y
		pudtLine(UBound(pudtLine))._pntEnd.X = pCurrentTrace.Vertices(2).X - 1
		pudtLine(UBound(pudtLine))._pntEnd.Y = pudt0._pntEnd.Y
		pudtLine(UBound(pudtLine))._intLineStyle = eLineStyles.SOLID_DOUBLEARROWCAP

		_parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pptPoint, pudt0, pudt1, pudtLine, _
				_sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
		ReDim Preserve _parameter(UBound(_parameter) + 1)
	End Sub

	''' <summary>
	''' creates a paramlabel to the parent structure and stores it in the array
	''' </summary>
	''' <param name="pstrLabel">label text</param>
	''' <param name="pSubstrateArray">array of substrates to determine most outer substrate</param>
	''' <param name="pFirstTrace">first trace the label is refering(outer trace)</param>
	''' <param name="pSecondTrace">second trace the label is refering(inner trace)</param>
	''' <param name="pgrfGraphics">required for calculation of text size and marks</param>
	Private Sub CreateLabel_TraceO1(ByVal pstrLabel As String, ByRef pFirstTrace As CTrace, ByRef pSecondTrace As CTrace, _
											ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As Graphics)
		Dim pszeLabel As SizeF = New SizeF
		Dim pptPoint As PointF
		Dim pudt0 As udtLineCoordinateType
		Dim pudt1 As udtLineCoordinateType
		Dim pudtLine(0) As udtLineCoordinateType

		pszeLabel = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont) 'size of label text

		' Measures the gap between vertex 1 of two traces. The text is centred over the second
		' trace's lower width and placed above the stack, 0.38 of the stack height above element
		' 0's top, whatever the inversion flags. Example: top 100 and 3 substrates of 40 give Y =
		' 100 - 45.6 = 54.4.
		pptPoint.X = pSecondTrace.Vertices(0).X + pSecondTrace.LowerWidth / 2 + pszeLabel.Width / 2
		pptPoint.Y = pSubstrateArray(0).TopLeft.Y - (TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.38)

		' Both dashed lines rise from vertex 1 of each trace and stop one text height below the
		' label point, between the text and the traces.
		pudt0._pntStart = pFirstTrace.Vertices(1)
		pudt0._pntEnd.X = pFirstTrace.Vertices(1).X
		pudt0._pntEnd.Y = pptPoint.Y + pszeLabel.Height * 1
		pudt0._intLineStyle = eLineStyles.DASHLINE

		pudt1._pntStart = pSecondTrace.Vertices(1)
		pudt1._pntEnd.X = pSecondTrace.Vertices(1).X
		pudt1._pntEnd.Y = pptPoint.Y + pszeLabel.Height * 1
		pudt1._intLineStyle = eLineStyles.DASHLINE

		' The +1 on the first trace's end and the -1 on the second's pull the arrow inward when
		' the first trace's vertex 1 is the left one.
		pudtLine(UBound(pudtLine))._pntStart.X = pFirstTrace.Vertices(1).X + 1
		pudtLine(UBound(pudtLine))._pntStart.Y = pudt0._pntEnd.Y
		pudtLine(UBound(pudtLine))._pntEnd.X = pSecondTrace.Vertices(1).X - 1
		pudtLine(UBound(pudtLine))._pntEnd.Y = pudt1._pntEnd.Y
		pudtLine(UBound(pudtLine))._intLineStyle = eLineStyles.SOLID_DOUBLEARROWCAP

		_parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pptPoint, pudt0, pudt1, pudtLine, _
				_sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
		ReDim Preserve _parameter(UBound(_parameter) + 1)
	End Sub

#End Region

End Class
