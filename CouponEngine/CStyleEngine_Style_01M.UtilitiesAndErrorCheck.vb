' Builds the mirrored impedance label for a coupon structure as Gerber strokes, formats that
' label's text from a used structure's values, and turns error flags into a localized error list.
' GenerateGerberStringLines_Reversed reverses the text, mirrors and scales each glyph stroke,
' places it on the coupon, and tracks the X extents. It hands the string to the engine and sets
' the boundary and pad-collision flags. CheckForErrors later reads those flags, so it reports only
' what earlier generation calls have flagged. Smaller helpers read probe pin counts and alignment,
' the stack-up drill span, outline edges, and a layer's role in a structure.
#Region " Imports "

Imports System.Text
Imports StringTools
Imports ControlledImpedanceStructures

#End Region

Partial Public NotInheritable Class CStyleEngine_Style_01M

#Region " Properties Fields "

	''' <summary>
	''' Roles a layer can play in one structure, as returned by LayerBelongsToStructure; None means
	''' the layer matched none of the four.
	''' </summary>
	Private Enum eStructsLayerType As Integer
		None = 0
		SignalLayer1 = 1
		SignalLayer2 = 2
		PlaneLayerLower = 3
		PlaneLayerUpper = 4
	End Enum

#End Region

#Region " Generate Impedance Text Methods "

	''' <summary>
	''' Draws pstrText as mirrored strokes on the last stack-up layer and returns the rightmost
	''' stroke X, which callers can use to lay out what follows the text.
	''' </summary>
	Public Function GenerateGerberStringLines_Reversed(ByVal ppntOriginPoint As PointF, ByVal pstrText As String, ByVal pintStructID As Integer, ByVal psngStructureLeftExtent_X As Single) As Single
		' The right extent starts at 0, so if every stroke has negative X the function returns 0;
		' the left extent starts high so the first stroke's X replaces it.
		Dim locTextRightExtent_X As Single = 0.0
		Dim locTextLeftExtent_X As Single = 100000.0

		' The text always goes on the last layer of the stack-up list, so that list must hold at
		' least one layer.
		Dim locStructureLayer As Integer = _CEngineRef.StackupRef.LayersList(_CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber

		' Reversing the characters, together with mirroring each glyph below, mirrors the whole
		' line: the last character is placed at offset 0.
		pstrText = CStringFunctions.Reverse(pstrText)

		Dim locGerberStringLineList As New ArrayList
		Dim locTextCharRecord As New ArrayList
		' Glyph coordinates are multiplied by text size / 25; for example, a text size of 50 gives
		' a scale factor of 2.
		Dim locObjectSize As Single = CEngineRef.STYLE1M_ImpedanceTextSize / 25.0F
		Dim locTextCharArray() As Char = pstrText.ToCharArray
		Dim locGerberStringSize As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, CEngineRef.STYLE1M_ImpedanceTextSize, CEngineRef.STYLE1M_ImpedanceTextAdditionalCharSpacing)
		Dim locSingleCharOffset As Single = 0.0

		' The new string's ID is one past the current count of engine strings.
		Dim locGerberStringID As Integer = CEngineRef.GerberStringList.Count + 1

		For locTextCharIndex As Integer = 0 To locTextCharArray.Length - 1
			Dim strCurrentChar As String = locTextCharArray(locTextCharIndex)

			' Strokes from the previous character are already in locGerberStringLineList, and
			' clearing this record does not remove them from that list.
			locTextCharRecord.Clear()
			locTextCharRecord = CEngineRef.CouponFont.Generate_Lines_For_Character(strCurrentChar)

			' Each character steps right by size plus extra spacing; with size 50, spacing 10 and
			' index 2, the offset is (50 + 10) * 2 = 120.
			locSingleCharOffset = (CEngineRef.STYLE1M_ImpedanceTextSize + CEngineRef.STYLE1M_ImpedanceTextAdditionalCharSpacing) * locTextCharIndex

			For Each locGerberCharFontLine As CGerberCharFontLine In locTextCharRecord
				'When text is met from an optical solder mask, reflect it so that it has a mirror copy to be read through the substrate thickness.
				locGerberCharFontLine.StartPoint = New Point(-locGerberCharFontLine.StartPoint.X + 24.0F, locGerberCharFontLine.StartPoint.Y)
				' The glyph is reflected about X = 12 in font units, so X 0 maps to 24 and X 24
				' maps to 0, and Y is unchanged.
				locGerberCharFontLine.EndPoint = New Point(-locGerberCharFontLine.EndPoint.X + 24.0F, locGerberCharFontLine.EndPoint.Y)

				' Scaling comes after mirroring, so the reflection stays inside the glyph's own
				' 0..24 box before it is enlarged.
				Dim locFontLineScaledStartPoint_X As Single = locGerberCharFontLine.StartPoint.X * locObjectSize
				Dim locFontLineScaledStartPoint_Y As Single = locGerberCharFontLine.StartPoint.Y * locObjectSize
				Dim locFontLineScaledEndPoint_X As Single = locGerberCharFontLine.EndPoint.X * locObjectSize
				Dim locFontLineScaledEndPoint_Y As Single = locGerberCharFontLine.EndPoint.Y * locObjectSize

				locGerberCharFontLine.StartPoint = New PointF(locFontLineScaledStartPoint_X, locFontLineScaledStartPoint_Y)
				locGerberCharFontLine.EndPoint = New PointF(locFontLineScaledEndPoint_X, locFontLineScaledEndPoint_Y)

				' Each stroke is translated by the origin, the configured text offset, and only on
				' X the character offset, so all characters share one baseline.
				Dim locLineNewStartPoint_X As Single = locGerberCharFontLine.StartPoint.X + (ppntOriginPoint.X + CEngineRef.STYLE1M_ImpedanceTextOffset.X) + locSingleCharOffset
				Dim locLineNewStartPoint_Y As Single = locGerberCharFontLine.StartPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1M_ImpedanceTextOffset.Y)
				Dim locLineNewEndPoint_X As Single = locGerberCharFontLine.EndPoint.X + (ppntOriginPoint.X + CEngineRef.STYLE1M_ImpedanceTextOffset.X) + locSingleCharOffset
				Dim locLineNewEndPoint_Y As Single = locGerberCharFontLine.EndPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1M_ImpedanceTextOffset.Y)

				locGerberCharFontLine.StartPoint = New PointF(locLineNewStartPoint_X, locLineNewStartPoint_Y)
				locGerberCharFontLine.EndPoint = New PointF(locLineNewEndPoint_X, locLineNewEndPoint_Y)

				' Both endpoints of each stroke update both extents, so the extents cover every
				' stroke of every character.
				If locGerberCharFontLine.StartPoint.X >= locTextRightExtent_X Then
					locTextRightExtent_X = locGerberCharFontLine.StartPoint.X
				End If

				If locGerberCharFontLine.EndPoint.X >= locTextRightExtent_X Then
					locTextRightExtent_X = locGerberCharFontLine.EndPoint.X
				End If

				If locGerberCharFontLine.StartPoint.X <= locTextLeftExtent_X Then
					locTextLeftExtent_X = locGerberCharFontLine.StartPoint.X
				End If

				If locGerberCharFontLine.EndPoint.X <= locTextLeftExtent_X Then
					locTextLeftExtent_X = locGerberCharFontLine.EndPoint.X
				End If

				' The stroke object now holds absolute coupon coordinates and is collected for the
				' string.
				locGerberStringLineList.Add(locGerberCharFontLine)
			Next

		Next

		' This index into the used-structure list lets the mixed-layer checks below ask about this
		' specific structure.
		Dim locStructureArrayIndex As Integer = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(pintStructID)

		' A plane layer gives negative text. On a mixed layer the text is negative if that layer
		' is this structure's reference plane. Otherwise, including a mixed layer that is neither
		' role, it stays positive.
		Dim locTextDrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE
		If _CEngineRef.IsPlaneLayer(locStructureLayer) Then
			locTextDrawMode = eTEXT_DRAW_MODE.NEGATIVE
		ElseIf _CEngineRef.IsMixedlayer(locStructureLayer) Then
			If _CEngineRef.LayerIsStructureRefPlane(locStructureLayer, locStructureArrayIndex) Then
				locTextDrawMode = eTEXT_DRAW_MODE.NEGATIVE
			ElseIf _CEngineRef.LayerIsStructureSignalLayer(locStructureLayer, locStructureArrayIndex) Then
				locTextDrawMode = eTEXT_DRAW_MODE.POSITIVE
			End If
		End If

		' The string is stored with the reversed text, not the original one.
		Dim locImpedanceGerberString As New CCouponGerberString(pstrText, locGerberStringID, pintStructID, eTEXTTYPE.IMPEDANCE_TEXT, locGerberStringLineList, CEngineRef.STYLE1M_ImpedanceTextStrokeSize, locStructureLayer, locTextDrawMode)
		CEngineRef.AddGerberString_And_Lines(locImpedanceGerberString)

		' Text reaching X 0 or less counts as outside the coupon. These flags are only ever set to
		' True here.
		If locTextLeftExtent_X <= 0.0 Then
			_blnImpTextOutOfCouponBoundary = True
		End If

		' A collision is flagged when the text's right edge reaches or passes the structure's left
		' extent.
		If locTextRightExtent_X >= psngStructureLeftExtent_X Then
			_blnImpText_PadCollision = True
		End If

		Return locTextRightExtent_X
	End Function
	''' <summary>
	''' Builds the label "ID:L&lt;s1&gt;[/L&lt;s2&gt;]: &lt;Z&gt;Ω(W1=… [S1=…] [O1=…])
	''' [Tol:&lt;t&gt;%]". For example, ID SE1, layer 1, 50 Ω and W1 = 5 in mils gives "SE1:L1:
	''' 50Ω(W1=5)".
	''' </summary>
	Private Function GenerateImpedanceString(ByRef intStructureIndex As Integer, ByVal pintSignal1 As Integer, Optional ByVal pintSignal2_Broadside As Integer = 0) As String
		Dim locStructureID As String = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_ID
		Dim locStructureMainType As MConstants.eSTRUCTURE_MAINTYPE = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType
		Dim locStructureTargetImpedance As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetImpedance
		Dim locStructureW1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_W1
		Dim locStructureS1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_S1
		Dim locStructureO1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_O1
		Dim locStructureTargetTolerance As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetTolerance
		Dim strNewStructureValues As New StringBuilder(String.Empty)

		' The number of decimal places depends on the unit. Any other unit leaves the format
		' string empty.
		Dim strFormat As String = ""
		Select Case CEngineRef.Units
			Case Metrics.CUnits.eUNITS.MILS
				strFormat = "###0.#####"
			Case Metrics.CUnits.eUNITS.INCH
				strFormat = "##0.##"
			Case Metrics.CUnits.eUNITS.MICRONS
				strFormat = "##0.###"
			Case Metrics.CUnits.eUNITS.MM
				strFormat = "##0.##"
		End Select

		'ImpedanceType:L1/L3(W1 = #, S1 = #, O1 = #, TOL = 10%
		strNewStructureValues.Append(locStructureID & ":")

		' A second layer number above zero adds it as "L1/L3:"; the default 0 gives a single-layer
		' "L1:".
		If pintSignal2_Broadside > 0 Then 'Broadside or Embedded Coupling
			strNewStructureValues.Append("L" & CStr(pintSignal1) & "/L" & CStr(pintSignal2_Broadside) & ":")
		Else '(Edge Coupled or any surface layer)
			strNewStructureValues.Append("L" & CStr(pintSignal1) & ":")
		End If

		' All three impedance ranges append the same text. A NaN impedance fails every comparison,
		' so nothing is written for it. The impedance itself uses ToString, not strFormat.
		If locStructureTargetImpedance < 10.0 Then
			strNewStructureValues.Append(" " & locStructureTargetImpedance.ToString & "Ω")
			strNewStructureValues.Append("(")
			strNewStructureValues.Append("W1=" & Format(locStructureW1, strFormat))
			' S1 is shown only for differential structure types, and O1 only for broadside-only
			' types.
			If CStructuresMain.IsTypeAnyDifferential(locStructureMainType) Then
				strNewStructureValues.Append(" S1=" & Format(locStructureS1, strFormat))
			End If
			If CStructuresMain.IsTypeOnlyBroadside(locStructureMainType) Then
				strNewStructureValues.Append(" O1=" & Format(locStructureO1, strFormat))
			End If
			strNewStructureValues.Append(")")
		ElseIf locStructureTargetImpedance >= 10.0 AndAlso locStructureTargetImpedance < 100.0 Then
			strNewStructureValues.Append(" " & locStructureTargetImpedance.ToString & "Ω")
			strNewStructureValues.Append("(")
			strNewStructureValues.Append("W1=" & Format(locStructureW1, strFormat))
			If CStructuresMain.IsTypeAnyDifferential(locStructureMainType) Then
				strNewStructureValues.Append(" S1=" & Format(locStructureS1, strFormat))
			End If
			If CStructuresMain.IsTypeOnlyBroadside(locStructureMainType) Then
				strNewStructureValues.Append(" O1=" & Format(locStructureO1, strFormat))
			End If
			strNewStructureValues.Append(")")
		ElseIf locStructureTargetImpedance >= 100.0 Then
			strNewStructureValues.Append(" " & locStructureTargetImpedance.ToString & "Ω")
			strNewStructureValues.Append("(")
			strNewStructureValues.Append("W1=" & Format(locStructureW1, strFormat))
			If CStructuresMain.IsTypeAnyDifferential(locStructureMainType) Then
				strNewStructureValues.Append(" S1=" & Format(locStructureS1, strFormat))
			End If
			If CStructuresMain.IsTypeOnlyBroadside(locStructureMainType) Then
				strNewStructureValues.Append(" O1=" & Format(locStructureO1, strFormat))
			End If
			strNewStructureValues.Append(")")
		End If

		' The tolerance is turned into a string without strFormat, so it shows its full default
		' text.
		If _CEngineRef.DisplayImpedanceTolerance = True Then
			strNewStructureValues.Append(" Tol:" & locStructureTargetTolerance & "%")
		End If

		Return strNewStructureValues.ToString
	End Function

#End Region

#Region " Comment: Coupon Outline, Coupon Description, Legal and Comment Methods "

	''' <summary>
	''' Coord is for the BasePoints...
	'''           Left    			        Bottom 
	''' 	           					    
	'''          3	  -   2			      2    -   1	
	'''          |		      |			      |	        |	        
	'''          |		      |			      |	        |	        
	'''          4		  -   1			      3   -  	  	        
	''' 	        
	'''          Top				        Right
	''' 						            	
	''' 		    2   - 	1		  	    2  -    3	
	''' 		    |	      |			    |	      |		
	''' 		    |	      |			    |	      |		 
	'''     	    3    -   4			    1 -    4			
	''' </summary>
	''' <remarks></remarks>
	Private Sub Generate_Coupon_Outline_alt(ByVal left As (Point1 As PointF, Point2 As PointF), ByVal bottom As (Point1 As PointF, Point2 As PointF), ByVal right As (Point1 As PointF, Point2 As PointF), ByVal top As (Point1 As PointF, Point2 As PointF))
		' Adds the four edges in the order left, bottom, right, top, each as one segment from
		' Point1 to Point2.
		CEngineRef.AddCouponOutline(left.Point1, left.Point2)
		CEngineRef.AddCouponOutline(bottom.Point1, bottom.Point2)
		CEngineRef.AddCouponOutline(right.Point1, right.Point2)
		CEngineRef.AddCouponOutline(top.Point1, top.Point2)
	End Sub

	''' <summary>
	''' Gives TRIPLE_PIN for three differential footprint entries and QUAD_PIN for four; any other
	''' count returns the enum's default zero value.
	''' </summary>
	Private Function Is3Or4Pin_Diff_Probe() As ePROBE_DIFF_PINS
		Dim returnPinMode As ePROBE_DIFF_PINS

		If CEngineRef.Probe.ProbeFootPrintArray_Differential.Length = 3 Then
			returnPinMode = ePROBE_DIFF_PINS.TRIPLE_PIN
		ElseIf CEngineRef.Probe.ProbeFootPrintArray_Differential.Length = 4 Then
			returnPinMode = ePROBE_DIFF_PINS.QUAD_PIN
		End If

		Return returnPinMode
	End Function

	''' <summary>
	''' The drill spans from the first to the last stack-up layer; an empty stack-up falls back to
	''' layer 1 for both ends.
	''' </summary>
	Private Function Get_DrillHole_StartEnd_Layer() As structHOLELAYER_DATA
		Dim locStartEndLayer As structHOLELAYER_DATA
		locStartEndLayer.StartLayer = 1
		locStartEndLayer.EndLayer = 1

		If CEngineRef.StackupRef.LayersList.Count > 0 Then
			locStartEndLayer.StartLayer = CEngineRef.StackupRef.LayersList(0).LayerNumber
			locStartEndLayer.EndLayer = CEngineRef.StackupRef.LayersList(CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
		End If

		Return locStartEndLayer

	End Function
	''' <summary>
	''' Treats pins as aligned only when footprints 0 and 1 have exactly equal Y, so it needs at
	''' least two entries.
	''' </summary>
	Private Function ProbePinsAligned_SingleEnded() As Boolean
		Dim locProbePinsAligned As Boolean

		If CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(0).Position.Y = CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y Then
			locProbePinsAligned = True
		Else
			locProbePinsAligned = False
		End If

		Return locProbePinsAligned


	End Function
	''' <summary>
	''' Compares footprint 2 with footprint 0 by exact Y equality, so at least three differential
	''' entries must exist.
	''' </summary>
	Private Function ProbePinsAligned_Differential() As Boolean
		Dim locProbePinsAligned As Boolean

		If CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y = CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y Then
			locProbePinsAligned = True
		Else
			locProbePinsAligned = False
		End If

		Return locProbePinsAligned


	End Function

#End Region

#Region " Check Coupon For Errors Methods "

	''' <summary>
	''' Rebuilds the shared error collection from the flags, adding one message/solution pair from
	''' the resources for each set flag, in a fixed order. It does not reset the flags, so calling
	''' it again reports the same errors. It returns the same collection instance each time.
	''' </summary>
	Public Function CheckForErrors() As CCouponError_Collection
		_ErrorColl.Clear()

		If _blnCouponTooShort = True Then
			Dim locErr As New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
			_ErrorColl.Add(locErr)
		End If

		If _blnImpTextOutOfCouponBoundary = True Then
			Dim locErr As New CCouponError(_locErrorStringResource.GetString("STR_ERR_002_IMP_TEXT_OUT_OF_COUPON_BOUNDARY"), _locErrorStringResource.GetString("STR_SOL_002_IMP_TEXT_OUT_OF_COUPON_BOUNDARY"))
			_ErrorColl.Add(locErr)
		End If

		If _blnImpText_PadCollision = True Then
			Dim locErr As New CCouponError(_locErrorStringResource.GetString("STR_ERR_003_IMP_TEXT_PAD_COLLISION"), _locErrorStringResource.GetString("STR_SOL_003_IMP_TEXT_PAD_COLLISION"))
			_ErrorColl.Add(locErr)
		End If

		If _blnViaHolesLargerThanSignalPads = True Then
			Dim locErr As New CCouponError(_locErrorStringResource.GetString("STR_ERR_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"), _locErrorStringResource.GetString("STR_SOL_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"))
			_ErrorColl.Add(locErr)
		End If

		If _blnViaHolesLargerThanGroundPads = True Then
			Dim locErr As New CCouponError(_locErrorStringResource.GetString("STR_ERR_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"), _locErrorStringResource.GetString("STR_SOL_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"))
			_ErrorColl.Add(locErr)
		End If

		Return _ErrorColl
	End Function

#End Region

#Region " Structure Layer Methods "

	''' <summary>
	''' Looks the structure up in the master collection, not the used list. The checks run in a
	''' fixed order (signal 1, signal 2, lower plane, upper plane), so a layer matching several
	''' roles gets the first one. The comparisons with the Object values are late-bound.
	''' </summary>
	Private Function LayerBelongsToStructure(ByVal pintLayer As Integer, ByVal pintStructureIndex As Integer) As eStructsLayerType
		Dim locLayerType As eStructsLayerType = eStructsLayerType.None
		Dim locSignalLayer1 As Object = _CEngineRef.ImpStructuresRef.StructuresMasterColl(pintStructureIndex).SignalLayer1
		Dim locSignalLayer2 As Object = _CEngineRef.ImpStructuresRef.StructuresMasterColl(pintStructureIndex).SignalLayer2
		Dim locRefPlaneLayerLower As Object = _CEngineRef.ImpStructuresRef.StructuresMasterColl(pintStructureIndex).RefPlaneLayerLower
		Dim locRefPlaneLayerUpper As Object = _CEngineRef.ImpStructuresRef.StructuresMasterColl(pintStructureIndex).RefPlaneLayerUpper

		If pintLayer = locSignalLayer1 Then
			locLayerType = eStructsLayerType.SignalLayer1
		ElseIf pintLayer = locSignalLayer2 Then
			locLayerType = eStructsLayerType.SignalLayer2
		ElseIf pintLayer = locRefPlaneLayerLower Then
			locLayerType = eStructsLayerType.PlaneLayerLower
		ElseIf pintLayer = locRefPlaneLayerUpper Then
			locLayerType = eStructsLayerType.PlaneLayerUpper
		End If

		Return locLayerType
	End Function

#End Region

End Class
