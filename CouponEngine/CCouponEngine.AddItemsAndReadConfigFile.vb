' Collects the drawable pieces of a test coupon (pads, antipads, holes, traces, planes, outline,
' crosshairs, Gerber strings and copper-thieving keep-out regions) into the engine's per-kind
' lists, and reads coupon settings from an XML configuration file. Most Add methods build one
' object from position, size and layer arguments and append it to its list. AddTrace instead
' inserts by layer. Two check routines scan the structures in use and the stackup's signal layers,
' and leave localized warning text in message fields for later display. The config readers open an
' XmlTextReader with external resolution disabled and whitespace skipped, then hand it to
' ReadConfig or ReadConfigFileUnits.
Imports System.Drawing
Imports System.IO
Imports System.Xml

Imports StackLayerData.CConstants
Imports Metrics.CUnits
Imports Metrics
Imports ControlledImpedanceStructures

Partial Public Class CCouponEngine

	Private Sub CheckForCoplanarStrips_And_MixedLayers_OtherStyles()
		' The message is reset first so repeated calls do not pile up old warnings.
		_strMessage_CoplanarStrips_MixedLayers_OtherStyles = ""
		Dim blnCoplanarStripsFound As Boolean = False
		' Only whether at least one coplanar-strip structure is in use matters, so the scan stops
		' at the first hit.
		For intStructureIndex = 0 To _impStructuresRef.StructuresUsedList.Count - 1
			If (CStructuresMain.IsTypeAnyCoplanarStrips(_impStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType)) Then
				blnCoplanarStripsFound = True
				Exit For
			End If
		Next

		'do we have mixed layers?
		Dim blnSignalLayerFound As Boolean = False
		Dim blnMixedLayerFound_BreakOut As Boolean = False
		Dim blnMixedLayerFound_Normal As Boolean = False
		' Only SIGNAL layers count, and only the ProcessAsPlane and ProcessAsSignal modes set a
		' flag; any other processing mode leaves both flags false.
		For intLayerIndex = 0 To StackupRef.LayersList.Count - 1
			If (StackupRef.LayersList(intLayerIndex).LayerType = eLAYERTYPE.SIGNAL) Then
				If (StackupRef.LayersList(intLayerIndex).MixedLayerProcessing = eMixedLayerProcessing.ProcessAsPlane) Then
					blnMixedLayerFound_BreakOut = True
				ElseIf (StackupRef.LayersList(intLayerIndex).MixedLayerProcessing = eMixedLayerProcessing.ProcessAsSignal) Then
					blnMixedLayerFound_Normal = True
				End If
			End If
		Next

		' The coplanar text ends with two newlines and the mixed-layer text with one. With a
		' coplanar strip in use and a signal layer set to ProcessAsSignal, both paragraphs appear,
		' separated by a blank line.
		If (blnCoplanarStripsFound = True) Then
			_strMessage_CoplanarStrips_MixedLayers_OtherStyles += _locStringResource.GetString("STR_COPLANAR_STRIPS_MESSAGE") + vbNewLine + vbNewLine
		End If

		If (blnMixedLayerFound_Normal = True Or blnMixedLayerFound_BreakOut = True) Then
			_strMessage_CoplanarStrips_MixedLayers_OtherStyles += _locStringResource.GetString("STR_MIXED_LAYERS_SOME_STRUCTURES_NOT_RENDERED") + vbNewLine
		End If
	End Sub

	Private Sub CheckForCoplanarWaveGuides_And_MixedLayers_Style1()
		' Same scan pattern as the coplanar-strip check, but it writes to its own message field
		' and warns only about layers expecting normal processing.
		_strMessage_CoplanarWaveguide_MixedLayers_Style1 = ""
		Dim blnCoplanarWaveguideFound As Boolean = False
		For intStructureIndex = 0 To _impStructuresRef.StructuresUsedList.Count - 1
			If (CStructuresMain.IsTypeAnyCoplanarWaveguide(_impStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType)) Then
				blnCoplanarWaveguideFound = True
				Exit For
			End If
		Next

		'do we have mixed layers?
		Dim blnSignalLayerFound As Boolean = False
		Dim blnMixedLayerFound_BreakOut As Boolean = False
		Dim blnMixedLayerFound_Normal As Boolean = False
		For intLayerIndex = 0 To StackupRef.LayersList.Count - 1
			If (StackupRef.LayersList(intLayerIndex).LayerType = eLAYERTYPE.SIGNAL) Then
				blnSignalLayerFound = True
				If (StackupRef.LayersList(intLayerIndex).MixedLayerProcessing = eMixedLayerProcessing.ProcessAsPlane) Then
					blnMixedLayerFound_BreakOut = True
				ElseIf (StackupRef.LayersList(intLayerIndex).MixedLayerProcessing = eMixedLayerProcessing.ProcessAsSignal) Then
					blnMixedLayerFound_Normal = True
				End If
			End If
		Next

		'style 1 is always processed as breakout layer. Be sure to warn the user if we expected Normal processing 
		If (blnSignalLayerFound = True) Then
			' A stackup whose signal layers are only ProcessAsPlane yields an empty message,
			' because that already matches how style 1 is handled.
			If (blnMixedLayerFound_Normal = True) Then
				_strMessage_CoplanarWaveguide_MixedLayers_Style1 += _locStringResource.GetString("STR_MIXED_LAYERS_STYLE1_MESSAGE_PART1") + vbNewLine
				_strMessage_CoplanarWaveguide_MixedLayers_Style1 += _locStringResource.GetString("STR_MIXED_LAYERS_STYLE1_MESSAGE_PART2") + vbNewLine
			End If
		End If
	End Sub

	''' <summary>
	''' Math.PI is a Double, so the product is narrowed back to Single. For example, 180 becomes
	''' about 3.1415927.
	''' </summary>
	Public Function ToRadian(a_sngAngle As Single) As Single
		Return a_sngAngle * (Math.PI / 180)
	End Function

	''' <summary>
	''' Inverse of ToRadian. Dividing by the same factor maps π back to about 180.
	''' </summary>
	Public Function ToDegree(a_sngRadian As Single) As Single
		Return a_sngRadian / (Math.PI / 180)
	End Function


	''' <summary>
	''' These Add methods append the caller's object as given, with no duplicate or layer checks.
	''' </summary>
	Public Sub AddGroundContactPad(GCP As CCouponGroundContactPad)
		GroundContactPadList.Add(GCP)

	End Sub

	Public Sub AddGroundContactTrace(GCT As CCouponGroundContactTrace)
		SPP_GroundContactTraceList.Add(GCT)

	End Sub

	Public Sub AddPad_Ground(ByRef GPad As CCouponPad_Ground)
		GroundPadList.Add(GPad)

	End Sub

	Public Sub AddPad_Signal(ByRef SPad As CCouponPad_Signal)
		SignalPadList.Add(SPad)
	End Sub

	'*************************************************************************
	'
	' Purpose: This routine creates a signal pad
	'
	' Inputs:  ByRef a_pntPosition, used to describe the position of the pad
	'		   a_intShape is an enum which completely identifies the shape.
	'
	''*************************************************************************
	Public Sub AddPad_Signal(ByRef a_pntPosition As PointF, a_intSignalID As Integer, ByRef a_intShape As eSHAPE, ByRef a_sngPadSize As Single, ByRef a_intLayer As Integer)

		' Builds a square pad (both sides a_sngPadSize) with no structure ID. The overload below
		' is the same but ties the pad to a structure.
		Dim SPad As New CCouponPad_Signal(Nothing, a_intSignalID, a_pntPosition, a_intShape, ePADTYPE.SIGNAL, New SizeF(a_sngPadSize, a_sngPadSize), a_intLayer)
		SignalPadList.Add(SPad)
	End Sub

	Public Sub AddPad_Signal(a_intStructID As Integer, a_intSignalID As Integer, ByRef a_pntPosition As PointF, ByRef a_eShape As eSHAPE, ByRef a_sngPadSize As Single, ByRef a_intLayer As Integer)

		Dim SPad As New CCouponPad_Signal(a_intStructID, a_intSignalID, a_pntPosition, a_eShape, ePADTYPE.SIGNAL, New SizeF(a_sngPadSize, a_sngPadSize), a_intLayer)
		SignalPadList.Add(SPad)
	End Sub
	''' <summary>
	''' Takes a full SizeF, so the pad can be rectangular rather than square.
	''' </summary>
	Public Sub AddPad_Signal_Rect(a_intStructID As Integer, ByRef a_pntPosition As PointF, ByRef a_eShape As eSHAPE, a_intSignalID As Integer, ByRef a_szePadSize As SizeF, ByRef a_intLayer As Integer)

		Dim pSPadObj As New CCouponPad_Signal(a_intStructID, a_intSignalID, a_pntPosition, a_eShape, ePADTYPE.SIGNAL, a_szePadSize, a_intLayer)
		SignalPadList.Add(pSPadObj)
	End Sub
	Public Sub AddPad_CoplanarGroundPad(a_intStructID As Integer, ByRef a_pntPosition As PointF, ByRef a_sngPadSize As Single, ByRef a_intLayer As Integer)
		' Coplanar ground pads go to their own list, separate from GroundPadList.
		Dim pPadObj As New CCouponPad_CoplanarGround(a_intStructID, a_pntPosition, New SizeF(a_sngPadSize, a_sngPadSize), a_intLayer)
		CoplanarGroundPadList.Add(pPadObj)

	End Sub

	Public Sub Add_AntiPad(a_pntPosition As PointF, a_eShape As eSHAPE, a_intAssociatedSignalID As Integer, ByRef a_sngPadSize As Single, ByRef a_intLayer As Integer)
		' Only SQUARE or ROUND antipads are built from a single size. Any other shape is silently
		' dropped, so callers needing other shapes must use the SizeF overload.
		If (a_eShape = eSHAPE.SQUARE OrElse a_eShape = eSHAPE.ROUND) Then
			Dim pAntiPadObj As New CCouponPad_Antipad(a_intAssociatedSignalID, a_pntPosition, a_eShape, ePADTYPE.ANTIPAD, New SizeF(a_sngPadSize, a_sngPadSize), a_intLayer)
			AntiPadList.Add(pAntiPadObj)
		End If

	End Sub

	''' <summary>
	''' Accepts any shape, because width and height are given separately.
	''' </summary>
	Public Sub Add_AntiPad(ByRef a_pntPosition As PointF, ByRef a_eShape As eSHAPE, a_intAssociatedSignalID As Integer, ByRef a_szePadSize As SizeF, ByRef a_intLayer As Integer)
		Dim pAntiPadObj As New CCouponPad_Antipad(a_intAssociatedSignalID, a_pntPosition, a_eShape, ePADTYPE.ANTIPAD, a_szePadSize, a_intLayer)
		AntiPadList.Add(pAntiPadObj)
	End Sub
	Public Sub AddThievingPad(ByRef Tpad As CCouponPad_Thieving)
		ThievingPadList.Add(Tpad)

	End Sub

	Public Sub AddHole(ByRef a_pntPosition As PointF, ByRef a_sngHoleSize As Single, ByRef a_intStartLayer As Integer, ByRef a_intEndLayer As Integer, Optional ByRef a_eHoleType As eHOLE_TYPE = eHOLE_TYPE.NORMAL)
		' Builds a round-size hole with no structure ID, spanning a_intStartLayer to
		' a_intEndLayer. The type defaults to NORMAL.
		Dim pHoleObj As New CCouponHole(Nothing, a_pntPosition, New SizeF(a_sngHoleSize, a_sngHoleSize), a_intStartLayer, a_intEndLayer, a_eHoleType)
		HoleList.Add(pHoleObj)
	End Sub

	Public Sub AddGerberString_And_Lines(pGerbStringObj As CCouponGerberString)
		GerberStringList.Add(pGerbStringObj)
	End Sub


	Public Sub AddPlane(ByRef a_pntStart As PointF, ByRef a_pntEnd As PointF, ByRef a_sngPlaneWidth As Single, ByRef a_sngPlaneLength As Single, ByRef a_intLayer As Integer)


		Dim pPlaneObj As New CCouponPlane(a_pntStart, a_pntEnd, a_sngPlaneWidth, a_sngPlaneLength, a_intLayer)
		PlaneList.Add(pPlaneObj)
	End Sub

	Public Sub AddCouponOutline(ByRef a_pntStart As PointF, ByRef a_pntEnd As PointF)
		' Every outline segment uses the engine-wide outline thickness rather than a per-call
		' width.
		Dim pObj As New CCouponOutline(a_pntStart, a_pntEnd, _sngCouponOutlineThickness)
		CouponOutlineList.Add(pObj)
	End Sub

	Public Sub AddAntiTrace(ByRef a_pntStart As PointF, ByRef a_pntEnd As PointF, ByRef a_sngTraceWidth As Single, ByRef a_intLayer As Integer, endShape As eTRACE_PEN_SHAPE, Optional blnForceAntiAlias As Boolean = False)
		Dim pObj As New CCouponAnti_Trace(a_pntStart, a_pntEnd, a_sngTraceWidth, a_intLayer, endShape, blnForceAntiAlias)
		AntiTraceList.Add(pObj)
	End Sub

	Public Sub AddCrosshairLine(ByRef a_pntStart As PointF, ByRef a_pntEnd As PointF, ByRef a_sngTraceWidth As Single, ByRef a_intLayer As Integer)
		Dim pObj As New CCoupon_CrossHairLine(a_pntStart, a_pntEnd, a_sngTraceWidth, a_intLayer)
		CrossHairLineList.Add(pObj)

	End Sub

	''' <summary>
	''' Inserts rather than appends, so traces stay roughly grouped by layer.
	''' </summary>
	Public Sub AddTrace(ByRef a_intStructureID As Integer, ByRef a_pntStart As PointF, ByRef a_pntEnd As PointF, ByRef a_sngTraceWidth As Single, ByRef a_intLayer As Integer, traceType As eTRACETYPE)
		Dim pObj As New CCouponTrace(a_intStructureID, a_pntStart, a_pntEnd, a_sngTraceWidth, a_intLayer, traceType)
		' Defaults to 0, so a trace on a layer not yet in the list goes to the front.
		Dim intTraceIndexOfFirstListedMatchingLayer As Integer
		For intTraceIndex = 0 To TraceList.Count - 1
			If TraceList(intTraceIndex).Layer = a_intLayer Then
				'insert this new trace in order with others on the same layer
				intTraceIndexOfFirstListedMatchingLayer = intTraceIndex
				Exit For
			End If
		Next
		' Insertion happens at the first trace already on the same layer, placing the new one
		' ahead of them. With layers [1,1,2], a new layer-2 trace lands at index 2, giving
		' [1,1,new,2]. A layer-3 trace lands at index 0.
		TraceList.Insert(intTraceIndexOfFirstListedMatchingLayer, pObj)
	End Sub

	Public Sub AddCopperThievingKeepOut_Region_MasterList(ByRef pregion As Region, ByRef pregion_DrawingOnly As Region, eRegionType As eREGIONTYPE, pintLayer As Integer)
		'when finished, before writing output, do a function that offsets the region based on the user defined copper thieving offset amount.
		Dim pCouponCopperThieving_Keepout As New CCouponCopperThieving_Keepout(pregion, pregion_DrawingOnly, eRegionType, pintLayer, Units)
		_CopperThievingKeepOut_RegionMasterList.Add(pCouponCopperThieving_Keepout)
	End Sub

	Public Function CheckConfigPropertiesFile_Units(a_strFileName As String) As eUNITS

		If (File.Exists(a_strFileName)) Then
			Dim xmlreader As New XmlTextReader(a_strFileName)
			' Disabling the resolver stops the reader from fetching external DTDs or entities
			' referenced by the file.
			xmlreader.XmlResolver = Nothing
			Dim objUnits As eUNITS
			Try
				xmlreader.WhitespaceHandling = WhitespaceHandling.None

				' ReadConfigFileUnits closes the reader itself on success and on its own errors.
				' The Catch here closes it for anything else and shows the localized read-failure
				' message.
				objUnits = ReadConfigFileUnits(xmlreader)
			Catch ex As Exception
				If (xmlreader Is Nothing = False) Then
					xmlreader.Close()
					MsgBox(_locStringResource.GetString("STR_CONFIG_FILE_NOT_READ"))
				End If
			End Try
			Return objUnits
		End If
	End Function

	Public Function ReadConfigFileUnits(ByRef xmlReader As XmlTextReader) As eUNITS
		Dim objUnits As eUNITS
		Dim objUnitsTemp As eUNITS
		Try
			' Scans forward to the first UNITS element, then steps onto its text node to read the
			' value.
			Do While (xmlReader.Read())
				If (xmlReader.NodeType <> XmlNodeType.EndElement) Then
					Select Case xmlReader.Name.ToUpper()
						Case "UNITS"
							xmlReader.Read()
							'for some reason using Enum.Parse isn't working. Explicitly state option here.
							Select Case xmlReader.Value
								Case eUNITS.MILS.ToString()
									objUnitsTemp = eUNITS.MILS
								Case eUNITS.INCH.ToString()
									objUnitsTemp = eUNITS.INCH
								Case eUNITS.MM.ToString()
									objUnitsTemp = eUNITS.MM
								Case eUNITS.MICRONS.ToString()
									objUnitsTemp = eUNITS.MICRONS
							End Select

							' Closing here makes the next Read return False, so the loop ends
							' right after the first UNITS element is handled.
							xmlReader.Close()
					End Select
				ElseIf (xmlReader.NodeType = XmlNodeType.EndElement And xmlReader.Name = "COUPON_PROPERTIES") Then
					Exit Do
				End If
			Loop
			xmlReader.Close()
			' Assigned only after a clean loop. If an exception occurs, the Catch shows it and the
			' function returns objUnits at its default value.
			objUnits = objUnitsTemp


		Catch ex As System.Exception
			MsgBox(ex.ToString)
			xmlReader.Close()
		End Try
		Return objUnits
	End Function


	Public Sub ReadConfigPropertiesFile(a_strFileName As String)
		If (File.Exists(a_strFileName) = False) Then
			' With no file at the given path, the current properties are first saved as
			' defaultconfig.ccg in the user's roaming folder, and that file is then read back.
			a_strFileName = ApplicationSettings.MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH + "defaultconfig.ccg"
			SaveConfigProperties(a_strFileName)
		End If

		Dim xmlreader As New XmlTextReader(a_strFileName)
		xmlreader.XmlResolver = Nothing
		Try
			xmlreader.WhitespaceHandling = WhitespaceHandling.None

			' True is passed for the language-setting flag, so a full properties file also loads
			' that setting.
			ReadConfig(xmlreader, True)
		Catch ex As Exception
			If (xmlreader Is Nothing = False) Then
				xmlreader.Close()
				MsgBox(_locStringResource.GetString("STR_CONFIG_FILE_NOT_READ"))
			End If
		End Try

	End Sub

	Public Sub ReadConfigSection_CXF_FILE(ByRef xmlReader As XmlTextReader, pblnReadLanguageSetting As Boolean)
		' The caller supplies a reader already positioned inside a larger file and chooses whether
		' the language setting is read.
		ReadConfig(xmlReader, pblnReadLanguageSetting)
	End Sub
End Class
