' Lays out the text for this coupon style: a label-ID number beside each labelled signal pad, and
' a block of impedance description strings inside a central text area on the surface and inner
' layers. The entry routine picks the layers, and each impedance routine rebuilds a
' label/structure list from the signal pads. That list gives one string per entry, and the strings
' are stacked downward in columns that wrap when the next line would leave the area. The mirrored
' outputs (bottom surface, inverted inner layers) buffer a column before drawing it right-aligned.
' These mirrored routines also raise the pad-collision and coupon-too-short flags when a string
' overruns the area's right edge.
Imports System.Drawing.Drawing2D

Imports Metrics
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants


Partial Public NotInheritable Class CStyleEngine_Style_02_03

#Region "  S T R U C T U R E   S P E C I F I C   G L O B A L   F U N C T I O N S / S U B S  "

 ''' <summary>
 ''' Linear search of StructuresUsedList for the entry whose Structure_ID matches. The first match
 ''' wins if IDs repeat. When nothing matches, the result stays 0, so callers then read the first
 ''' structure in the list.
 ''' </summary>
 Private Function Get_Structure_Index(ByVal a_intStructureID As Integer) As Integer

  Dim intArrayPos As Integer = Nothing
  For intComparePos As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
   If a_intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(intComparePos).Structure_ID Then
    intArrayPos = intComparePos
    Exit For
   End If
  Next

  Return intArrayPos

 End Function

 ''' <summary>
 ''' Runs the pad index labels first and the impedance strings after them. Each kind is written to
 ''' the top surface, the bottom surface and each qualifying inner layer, subject to the engine's
 ''' text flags.
 ''' </summary>
 Private Sub GenerateText_PadIndex_And_ImpedanceLabels_Vertical()

  If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
   Call GenerateText_PadIndexLabels_TopLayer()
  End If

  If CEngineRef.STYLE2_3_ShowImpedanceTextOnInnerLayers Then
   Call GenerateText_PadIndexLabels_InnerLayers()
  End If

  If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
   Call GenerateText_PadIndexLabels_BottomLayer()
  End If

  ' Both surface routines run whatever the surface flags are, and each checks its own flag before
  ' drawing. The bottom routine also raises _blnImpText_PadCollision and _blnCouponTooShort when a
  ' string overruns the text area, so that check runs even with the lower surface text switched
  ' off.
  Call GenerateText_ImpedanceStrings_TopLayer()
  Call GenerateText_ImpedanceStrings_BottomLayer()

  If CEngineRef.STYLE2_3_ShowImpedanceTextOnInnerLayers Then
   ' The range starts at the layer number at list index 1 and ends at the one at index Count - 2,
   ' leaving out the two surface entries at the ends of LayersList.
   Dim intLayerBeginNum As Integer = _CEngineRef.StackupRef.LayersList(1).LayerNumber
   Dim intLayerEndNum As Integer = _CEngineRef.StackupRef.LayersList(_CEngineRef.StackupRef.LayersList.Count - 2).LayerNumber
   For H As Integer = intLayerBeginNum To intLayerEndNum
    ' Only signal and plane layers get impedance text, including mixed layers processed as either.
    If CEngineRef.IsSignalLayer(H) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(H) OrElse _
       CEngineRef.IsPlaneLayer(H) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(H) Then
     ' Indexing LayersList with H - 1 takes layer number H to be stored at list index H - 1.
     ' Layers whose InvertText is set get the mirrored, buffered variant.
     If Not _CEngineRef.StackupRef.LayersList(H - 1).InvertText Then
      Call GenerateText_ImpedanceStrings_InnerLayer(H)
     Else
      Call GenerateText_ImpedanceStrings_InnerLayer_Reversed(H)
     End If
    End If
   Next
  End If

 End Sub

 ''' <summary>
 ''' One entry per label and structure, in the order their signal pads were laid out (layer by
 ''' layer), taken from the label and structure IDs the Add_Structure routines set on the pads.
 ''' </summary>
 Private Function GetLayers_And_Structures_Data_Array() As ArrayList

  ' The list follows the walk order of SignalPadList, and that order becomes the top-to-bottom,
  ' left-to-right order of the impedance strings.
  Dim arrLayersAndStructures As New ArrayList
  Dim structLabelLayerData As structLABEL_STRUCTURE_LAYER_DATA

  For Each objPad As CCouponPad_Signal In CEngineRef.SignalPadList
   ' Pads with a zero label ID or a zero structure ID are left out.
   If objPad.LabelingID > 0 AndAlso objPad.StructureID > 0 Then
    structLabelLayerData.Label_ID = objPad.LabelingID
    ' Converts the pad's structure ID into its position in StructuresUsedList. Every later lookup
    ' in this file uses that position.
    structLabelLayerData.StructureIndex = Get_Structure_Index(objPad.StructureID)
    ' Both signal layer numbers are kept, but only broadside strings print the second one.
    structLabelLayerData.LayerNumber_First = CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).SignalLayer1
    structLabelLayerData.LayerNumber_Second = CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).SignalLayer2
    ' An entry is added only when CheckLabelStructureAlreadyAdded finds no match for it in the
    ' list built so far, so repeated pads do not repeat strings.
    If Not CheckLabelStructureAlreadyAdded(structLabelLayerData, arrLayersAndStructures) Then arrLayersAndStructures.Add(structLabelLayerData)
   End If
  Next

  Return arrLayersAndStructures

 End Function

 Private Sub GenerateText_PadIndexLabels_TopLayer()
  ' The top surface is written through the inner-layer text routine with the first layer number
  ' and no mirroring.
  GenerateText_PadIndexLabels(_CEngineRef.StackupRef.FirstLayerNumber, False)
 End Sub

 Private Sub GenerateText_PadIndexLabels_BottomLayer()
  ' The bottom surface uses the same routine with the last layer number, mirrored.
  GenerateText_PadIndexLabels(_CEngineRef.StackupRef.LastLayerNumber, True)
 End Sub

 ''' <summary>
 ''' The same layers as the inner impedance labels: signal and plane layers between the surfaces,
 ''' mirrored where the layer inverts its text.
 ''' </summary>
 Private Sub GenerateText_PadIndexLabels_InnerLayers()
  ' Walks list indices 1 to Count - 2, so the first and last entries (the surfaces) are handled by
  ' the two routines above.
  For H As Integer = 1 To _CEngineRef.StackupRef.LayersList.Count - 2
   Dim intLayerNumber As Integer = _CEngineRef.StackupRef.LayersList(H).LayerNumber
   If CEngineRef.IsSignalLayer(intLayerNumber) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNumber) OrElse _
      CEngineRef.IsPlaneLayer(intLayerNumber) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intLayerNumber) Then
    GenerateText_PadIndexLabels(intLayerNumber, _CEngineRef.StackupRef.LayersList(H).InvertText)
   End If
  Next
 End Sub

 ''' <summary>
 ''' Writes the label ID of every labelled signal pad on the layer, centred on the pad: above the
 ''' pads of the upper row and below those of the lower row, so the text stays clear of the traces.
 ''' </summary>
 Private Sub GenerateText_PadIndexLabels(ByVal pintLayerNumber As Integer, ByVal pblnReversed As Boolean)

  For Each objPad As CCouponPad_Signal In CEngineRef.SignalPadList
   ' Only pads sitting on the requested layer that carry a nonzero label ID get a number.
   If objPad.PadLayer = pintLayerNumber AndAlso objPad.LabelingID > 0 Then
    Dim strText As String = CStr(objPad.LabelingID)
    Dim sizeText As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strText, CEngineRef.STYLE2_3_ImpedanceTextSize, CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing)
    ' The default places the text one pad height above the pad centre. For example, a pad centred
    ' at Y = 50 with height 20 puts the text at Y = 70.
    Dim sngY As Single = objPad.PadCenterPoint.Y + objPad.PadSize.Height
    ' Pads whose signal lies below ground get their text below instead. The text height is
    ' subtracted as well, so the text's far edge sits one pad height under the centre: 50 - 20 -
    ' 15 = 15 for 15-high text.
    If IsSignalAboveOrBelowGND(objPad.SignalID) = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.BELOWGND Then
     sngY = objPad.PadCenterPoint.Y - objPad.PadSize.Height - sizeText.Height
    End If
    ' Subtracting half the measured width centres the text on the pad. For example, 30-wide text
    ' on a pad at X = 100 starts at X = 85.
    Dim pointTextLocation As New PointF(objPad.PadCenterPoint.X - sizeText.Width / 2, sngY)
    If pblnReversed Then
     GenerateGerberStringLines_InnerLayer_Reversed(pointTextLocation, strText, objPad.StructureID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_INDEX_TEXT, pintLayerNumber)
    Else
     GenerateGerberStringLines_InnerLayer(pointTextLocation, strText, objPad.StructureID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_INDEX_TEXT, pintLayerNumber)
    End If
   End If
  Next

 End Sub

 ''' <summary>
 ''' Composes one string per label/structure entry and stacks the strings in columns inside the
 ''' central text area, drawing them unmirrored on the top surface when that surface's text is on.
 ''' Nothing is drawn, and the position never advances, when upper surface text is off.
 ''' </summary>
 Private Sub GenerateText_ImpedanceStrings_TopLayer()

  Dim arrLayersAndStructures As ArrayList = Me.GetLayers_And_Structures_Data_Array()
  Dim structLabelLayerData As structLABEL_STRUCTURE_LAYER_DATA
  Dim intStructureID As Integer = 0
  Dim sizeStringProperties As SizeF

  ' The central rectangle bounds the columns: new columns restart at its top, and a column ends
  ' when its next line would fall outside it.
  Dim objAreaBoundaries As RectangleF = Me.GetImpedanceText_CenterRectangular_Area()
  Dim objAreaBoundariesRegion As New Region(objAreaBoundaries)
  ' Top + Bottom is twice the rectangle's mid-line, which is the offset the flipping matrix below
  ' needs.
  Dim sngYDistance As Single = objAreaBoundaries.Top + objAreaBoundaries.Bottom

  Dim sngFactor As Single
  Dim strTextFormat As String = ""
  ' The factor converts the engine's units to mils, and the format sets how many decimals W1, S1
  ' and O1 show in that unit. For example, 0.1 mm becomes 3.93701 mils. Format drops trailing
  ' zeros and the point itself, so W1 = 5 mils prints as "5".
  Select Case CEngineRef.Units
   Case CUnits.eUNITS.MILS : sngFactor = 1.0F : strTextFormat = "###0.##"
   Case CUnits.eUNITS.INCH : sngFactor = 1000.0F : strTextFormat = "###0.#####"
   Case CUnits.eUNITS.MM : sngFactor = 39.3701F : strTextFormat = "###0.###"
   Case CUnits.eUNITS.MICRONS : sngFactor = 0.0393701F : strTextFormat = "###0.##"
  End Select
  ' The matrix maps (x, y) to (f·x, f·(Top + Bottom − y)). It reflects the rectangle about its own
  ' mid-line and scales it, so the region covers the same span in mils. With Top 0, Bottom 100 and
  ' f 1, y = 10 maps to 90 and the band 0–100 maps back onto 0–100.
  Using objMatrix As New Matrix(sngFactor, 0.0F, 0.0F, -sngFactor, 0.0F, sngYDistance * sngFactor)
   objAreaBoundariesRegion.Transform(objMatrix)
  End Using

  ' The sample "123L" is measured only to get one line height for the starting offset. It puts the
  ' first line one height in from the left edge and one height below the top.
  Dim strText As String = "123L"
  Dim sngTextMaxLength As Single = 0.0F
  sizeStringProperties = CEngineRef.CouponFont.Get_Gerber_String_Size(strText, CEngineRef.STYLE2_3_ImpedanceTextSize, CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing)
  Dim pointTextLocation As New PointF(objAreaBoundaries.Left + sizeStringProperties.Height, objAreaBoundaries.Top - sizeStringProperties.Height)

  ' Each entry is placed in list order. The current column's widest string is tracked so that the
  ' next column clears it.
  For C As Integer = 0 To arrLayersAndStructures.Count - 1
   structLabelLayerData = CType(arrLayersAndStructures(C), structLABEL_STRUCTURE_LAYER_DATA)

   intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_ID
   Dim eStructureType As eSTRUCTURE_MAINTYPE = (CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_MainType)
   ' Single-ended strings read label:Llayer target Ω (W1=...). For label 3 on layer 2 with target
   ' 50 and W1 = 4.5 mils, the result is "3:L2 50Ω(W1=4.5)". Differential strings add S1, and
   ' broadside strings name both layers and add O1.
   If CStructuresMain.IsTypeAnySingleEnded(eStructureType) Then
    strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
    strText &= "(W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat) & ")"
   ElseIf CStructuresMain.IsTypeAnyDifferential(eStructureType) Then
    strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
    strText &= "("
    strText &= "W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat)
    strText &= " S1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_S1, strTextFormat)
    strText &= ")"
   ElseIf CStructuresMain.IsTypeOnlyBroadside(eStructureType) Then
    strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & "/L" & structLabelLayerData.LayerNumber_Second & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
    strText &= "("
    strText &= "W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat)
    strText &= " O1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_O1, strTextFormat)
    strText &= ")"
   End If
   ' When enabled, the target tolerance is appended, for example " Tol:10%".
   If _CEngineRef.DisplayImpedanceTolerance Then
    strText &= " Tol:" & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetTolerance & "%"
   End If
   ' The width is measured with the same font size and extra character spacing used for drawing,
   ' so the column width matches what is drawn.
   sizeStringProperties = CEngineRef.CouponFont.Get_Gerber_String_Size(strText, CEngineRef.STYLE2_3_ImpedanceTextSize, CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing)
   If sizeStringProperties.Width >= sngTextMaxLength Then sngTextMaxLength = sizeStringProperties.Width

   If CEngineRef.AllText_On_UpperSurfaceLayer_On Then

    Call GenerateGerberStringLines_TopLayer(pointTextLocation, strText, intStructureID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)

    ' The next line starts 1.25 text heights lower, leaving a quarter-height gap between lines.
    pointTextLocation = New PointF(pointTextLocation.X, CSng(pointTextLocation.Y - sizeStringProperties.Height * 1.25))

    ' The test point is the lower edge of the next line, scaled into mils so it can be compared
    ' with the transformed region.
    Dim pointTestVis As New PointF(CSng(pointTextLocation.X * sngFactor), CSng((pointTextLocation.Y - sizeStringProperties.Height) * sngFactor))
    ' A new column starts when the next line would leave the area, and also after the last entry.
    ' The new column is shifted right by 1.2 times the widest string in the previous one. For
    ' example, a widest string of 200 moves X by 240, and Y returns to one height below the top.
    If (Not objAreaBoundariesRegion.IsVisible(pointTestVis)) OrElse (C = arrLayersAndStructures.Count - 1) Then
     pointTextLocation = New PointF(CSng(pointTextLocation.X + sngTextMaxLength * 1.2), objAreaBoundaries.Top - sizeStringProperties.Height)
     sngTextMaxLength = 0.0F
    End If

   End If

  Next C

  objAreaBoundariesRegion.Dispose()

 End Sub

 ''' <summary>
 ''' Builds the same strings and positions as the top routine, and always runs the right-edge
 ''' overrun check. It draws them mirrored on the bottom surface only when lower surface text is on,
 ''' buffering each column so its strings can be aligned once the column's widest string is known.
 ''' </summary>
 Private Sub GenerateText_ImpedanceStrings_BottomLayer()

  Dim arrLayersAndStructures As ArrayList = Me.GetLayers_And_Structures_Data_Array()
  Dim structLabelLayerData As structLABEL_STRUCTURE_LAYER_DATA
  Dim intStructureID As Integer = 0
  Dim sizeStringProperties As SizeF

  Dim objAreaBoundaries As RectangleF = Me.GetImpedanceText_CenterRectangular_Area()
  Dim objAreaBoundariesRegion As New Region(objAreaBoundaries)
  Dim sngYDistance As Single = objAreaBoundaries.Top + objAreaBoundaries.Bottom

  Dim sngFactor As Single = Nothing
  Dim strTextFormat As String = ""
  Select Case CEngineRef.Units
   Case CUnits.eUNITS.MILS : sngFactor = 1.0F : strTextFormat = "###0.##"
   Case CUnits.eUNITS.INCH : sngFactor = 1000.0F : strTextFormat = "###0.#####"
   Case CUnits.eUNITS.MM : sngFactor = 39.3701F : strTextFormat = "###0.###"
   Case CUnits.eUNITS.MICRONS : sngFactor = 0.0393701F : strTextFormat = "###0.##"
  End Select
  Using objMatrix As New Matrix(sngFactor, 0.0F, 0.0F, -sngFactor, 0.0F, sngYDistance * sngFactor)
   objAreaBoundariesRegion.Transform(objMatrix)
  End Using

  Dim strText As String = "123L"
  Dim sngTextMaxLength As Single = 0.0F
  sizeStringProperties = CEngineRef.CouponFont.Get_Gerber_String_Size(strText, CEngineRef.STYLE2_3_ImpedanceTextSize, CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing)
  Dim pointTextLocation As New PointF(objAreaBoundaries.Left + sizeStringProperties.Height, objAreaBoundaries.Top - sizeStringProperties.Height)

  ' The four lists are parallel by index: each holds one position, string, width or structure ID
  ' for each string of the current column.
  Dim arrStringText_Bottom As New ArrayList
  Dim arrStringCoordinates_Bottom As New ArrayList
  Dim arrStringTextMaxLength_Bottom As New ArrayList
  Dim arrStructureID_Bottom As New ArrayList

  For C As Integer = 0 To arrLayersAndStructures.Count - 1
   structLabelLayerData = CType(arrLayersAndStructures(C), structLABEL_STRUCTURE_LAYER_DATA)

   intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_ID
   Dim eStructureType As eSTRUCTURE_MAINTYPE = (CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_MainType)
   If CStructuresMain.IsTypeAnySingleEnded(eStructureType) Then
    strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
    strText &= "(W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat) & ")"
   ElseIf CStructuresMain.IsTypeAnyDifferential(eStructureType) Then
    strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
    strText &= "("
    strText &= "W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat)
    strText &= " S1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_S1, strTextFormat)
    strText &= ")"
   ElseIf CStructuresMain.IsTypeOnlyBroadside(eStructureType) Then
    strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & "/L" & structLabelLayerData.LayerNumber_Second & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
    strText &= "("
    strText &= "W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat)
    strText &= " O1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_O1, strTextFormat)
    strText &= ")"
   End If
   If _CEngineRef.DisplayImpedanceTolerance Then
    strText &= " Tol:" & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetTolerance & "%"
   End If
   sizeStringProperties = CEngineRef.CouponFont.Get_Gerber_String_Size(strText, CEngineRef.STYLE2_3_ImpedanceTextSize, CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing)
   If sizeStringProperties.Width >= sngTextMaxLength Then sngTextMaxLength = sizeStringProperties.Width

   ' The stored position is where the string would start unaligned. Only its Y is reused when
   ' drawing, and X is recomputed from the column width.
   arrStringCoordinates_Bottom.Add(pointTextLocation)
   arrStringText_Bottom.Add(strText)
   arrStringTextMaxLength_Bottom.Add(sizeStringProperties.Width)
   arrStructureID_Bottom.Add(intStructureID)

   ' A string whose right end passes the area's right edge sets both flags, whether or not any
   ' bottom text is drawn.
   If pointTextLocation.X + sizeStringProperties.Width > objAreaBoundaries.Right Then
    _blnImpText_PadCollision = True
    _blnCouponTooShort = True
   End If

   ' The same 1.25-height line step as the top routine keeps the bottom rows level with the top
   ' rows.
   pointTextLocation = New PointF(pointTextLocation.X, CSng(pointTextLocation.Y - sizeStringProperties.Height * 1.25))

   Dim pointTestVis As New PointF(CSng(pointTextLocation.X * sngFactor), CSng((pointTextLocation.Y - sizeStringProperties.Height) * sngFactor))
   ' The column is complete here, so it is flushed with the same end conditions as the top
   ' routine.
   If (Not objAreaBoundariesRegion.IsVisible(pointTestVis)) OrElse (C = arrLayersAndStructures.Count - 1) Then

    ' The column's common right edge is its starting X plus its widest string.
    Dim sngXPos_BottomText As Single = (pointTextLocation.X + sngTextMaxLength)
    If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
     For B As Integer = 0 To arrStringCoordinates_Bottom.Count - 1
      ' Each string starts at the right edge minus its own width. In a column of widths 200 and
      ' 150 starting at X = 10, both end at 210, so the second starts at 60.
      Dim sngXBegin As Single = sngXPos_BottomText - CSng(arrStringTextMaxLength_Bottom.Item(B))
      Dim pointTextLocation_Bott As New PointF(sngXBegin, CSng(arrStringCoordinates_Bottom(B).Y))
      Call GenerateGerberStringLines_BottomLayer_Reversed(pointTextLocation_Bott, arrStringText_Bottom.Item(B).ToString, CInt(arrStructureID_Bottom.Item(B)), MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
     Next
    End If

    ' Moves to the next column and empties the buffers, so a column's strings are drawn exactly
    ' once.
    pointTextLocation = New PointF(CSng(pointTextLocation.X + sngTextMaxLength * 1.2), objAreaBoundaries.Top - sizeStringProperties.Height)
    sngTextMaxLength = 0.0F
    arrStringText_Bottom.Clear()
    arrStringCoordinates_Bottom.Clear()
    arrStringTextMaxLength_Bottom.Clear()
    arrStructureID_Bottom.Clear()
   End If

  Next C

  ' Emptying the buffers and disposing the region after the loop release what the loop built.
  arrStringText_Bottom.Clear()
  arrStringCoordinates_Bottom.Clear()
  arrStringTextMaxLength_Bottom.Clear()
  arrStructureID_Bottom.Clear()
  objAreaBoundariesRegion.Dispose()

 End Sub

 ''' <summary>
 ''' Writes the impedance strings unmirrored on one inner layer. It uses the same area, unit
 ''' conversion, string format and column flow as the top surface routine, and passes the layer
 ''' number through to the text routine.
 ''' </summary>
 Private Sub GenerateText_ImpedanceStrings_InnerLayer(ByVal pintLayerNumber As Object)

  Dim arrLayersAndStructures As ArrayList = Me.GetLayers_And_Structures_Data_Array()
  Dim structLabelLayerData As structLABEL_STRUCTURE_LAYER_DATA
  Dim intStructureID As Integer = 0
  Dim sizeStringProperties As SizeF

  Dim objAreaBoundaries As RectangleF = Me.GetImpedanceText_CenterRectangular_Area()
  Dim objAreaBoundariesRegion As New Region(objAreaBoundaries)
  Dim sngYDistance As Single = objAreaBoundaries.Top + objAreaBoundaries.Bottom

  Dim sngFactor As Single
  Dim strTextFormat As String = ""
  Select Case CEngineRef.Units
   Case CUnits.eUNITS.MILS : sngFactor = 1.0F : strTextFormat = "###0.##"
   Case CUnits.eUNITS.INCH : sngFactor = 1000.0F : strTextFormat = "###0.#####"
   Case CUnits.eUNITS.MM : sngFactor = 39.3701F : strTextFormat = "###0.###"
   Case CUnits.eUNITS.MICRONS : sngFactor = 0.0393701F : strTextFormat = "###0.##"
  End Select
  Using objMatrix As New Matrix(sngFactor, 0.0F, 0.0F, -sngFactor, 0.0F, sngYDistance * sngFactor)
   objAreaBoundariesRegion.Transform(objMatrix)
  End Using

  Dim strText As String = "123L"
  Dim sngTextMaxLength As Single = 0.0F
  sizeStringProperties = CEngineRef.CouponFont.Get_Gerber_String_Size(strText, CEngineRef.STYLE2_3_ImpedanceTextSize, CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing)
  Dim pointTextLocation As New PointF(objAreaBoundaries.Left + sizeStringProperties.Height, objAreaBoundaries.Top - sizeStringProperties.Height)

  For C As Integer = 0 To arrLayersAndStructures.Count - 1
   structLabelLayerData = CType(arrLayersAndStructures(C), structLABEL_STRUCTURE_LAYER_DATA)

   Dim blnShowImpText_OnLayer As Boolean = False
   ' With relevant-structures-only set, an entry is written only when its first signal layer
   ' equals this layer. Otherwise every entry is written. Skipped entries take no line, so the
   ' remaining strings close up.
   If _CEngineRef.STYLE2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly Then
    If structLabelLayerData.LayerNumber_First = pintLayerNumber Then blnShowImpText_OnLayer = True
   ElseIf Not _CEngineRef.STYLE2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly Then
    blnShowImpText_OnLayer = True
   End If

   If blnShowImpText_OnLayer Then
    intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_ID

    Dim eStructureType As eSTRUCTURE_MAINTYPE = (CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_MainType)
    If CStructuresMain.IsTypeAnySingleEnded(eStructureType) Then
     strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
     strText &= "(W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat) & ")"
    ElseIf CStructuresMain.IsTypeAnyDifferential(eStructureType) Then
     strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
     strText &= "("
     strText &= "W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat)
     strText &= " S1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_S1, strTextFormat)
     strText &= ")"
    ElseIf CStructuresMain.IsTypeOnlyBroadside(eStructureType) Then
     strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & "/L" & structLabelLayerData.LayerNumber_Second & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
     strText &= "("
     strText &= "W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat)
     strText &= " O1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_O1, strTextFormat)
     strText &= ")"
    End If
    If _CEngineRef.DisplayImpedanceTolerance Then
     strText &= " Tol:" & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetTolerance & "%"
    End If
    sizeStringProperties = CEngineRef.CouponFont.Get_Gerber_String_Size(strText, CEngineRef.STYLE2_3_ImpedanceTextSize, CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing)
    If sizeStringProperties.Width >= sngTextMaxLength Then sngTextMaxLength = sizeStringProperties.Width

    ' The layer arrives as Object and is converted to Integer only for this call. The comparison
    ' above it works on the Object value.
    Call GenerateGerberStringLines_InnerLayer(pointTextLocation, strText, intStructureID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT, CInt(pintLayerNumber))

    pointTextLocation = New PointF(pointTextLocation.X, CSng(pointTextLocation.Y - sizeStringProperties.Height * 1.25))

    Dim pointTestVis As New PointF(CSng(pointTextLocation.X * sngFactor), CSng((pointTextLocation.Y - sizeStringProperties.Height) * sngFactor))
    ' Column wrapping is evaluated only for entries that were written, with the same
    ' 1.2-times-widest-string step as the other routines.
    If (Not objAreaBoundariesRegion.IsVisible(pointTestVis)) OrElse (C = arrLayersAndStructures.Count - 1) Then
     pointTextLocation = New PointF(CSng(pointTextLocation.X + sngTextMaxLength * 1.2), objAreaBoundaries.Top - sizeStringProperties.Height)
     sngTextMaxLength = 0.0F
    End If

   End If

  Next C

  objAreaBoundariesRegion.Dispose()

 End Sub

 ''' <summary>
 ''' Mirrored counterpart for inner layers whose InvertText is set. It follows the bottom surface
 ''' routine: strings are buffered per column, drawn right-aligned on the given layer, and the
 ''' overrun flags are raised.
 ''' </summary>
 Private Sub GenerateText_ImpedanceStrings_InnerLayer_Reversed(ByVal pintLayer As Integer)
  Dim arrLayersAndStructures As ArrayList = Me.GetLayers_And_Structures_Data_Array()
  Dim structLabelLayerData As structLABEL_STRUCTURE_LAYER_DATA
  Dim intStructureID As Integer = 0
  Dim sizeStringProperties As SizeF

  Dim objAreaBoundaries As RectangleF = Me.GetImpedanceText_CenterRectangular_Area()
  Dim objAreaBoundariesRegion As New Region(objAreaBoundaries)
  Dim sngYDistance As Single = objAreaBoundaries.Top + objAreaBoundaries.Bottom

  Dim sngFactor As Single
  Dim strTextFormat As String = ""
  Select Case CEngineRef.Units
   Case CUnits.eUNITS.MILS : sngFactor = 1.0F : strTextFormat = "###0.##"
   Case CUnits.eUNITS.INCH : sngFactor = 1000.0F : strTextFormat = "###0.#####"
   Case CUnits.eUNITS.MM : sngFactor = 39.3701F : strTextFormat = "###0.###"
   Case CUnits.eUNITS.MICRONS : sngFactor = 0.0393701F : strTextFormat = "###0.##"
  End Select
  Using objMatrix As New Matrix(sngFactor, 0.0F, 0.0F, -sngFactor, 0.0F, sngYDistance * sngFactor)
   objAreaBoundariesRegion.Transform(objMatrix)
  End Using

  Dim strText As String = "123L"
  Dim sngTextMaxLength As Single = 0.0F
  sizeStringProperties = CEngineRef.CouponFont.Get_Gerber_String_Size(strText, CEngineRef.STYLE2_3_ImpedanceTextSize, CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing)
  Dim pointTextLocation As New PointF(objAreaBoundaries.Left + sizeStringProperties.Height, objAreaBoundaries.Top - sizeStringProperties.Height)

  Dim arrStringText_Bottom As New ArrayList
  Dim arrStringCoordinates_Bottom As New ArrayList
  Dim arrStringTextMaxLength_Bottom As New ArrayList
  Dim arrStructureID_Bottom As New ArrayList

  For C As Integer = 0 To arrLayersAndStructures.Count - 1
   structLabelLayerData = CType(arrLayersAndStructures(C), structLABEL_STRUCTURE_LAYER_DATA)

   intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_ID

   Dim eStructureType As eSTRUCTURE_MAINTYPE = (CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_MainType)
   If CStructuresMain.IsTypeAnySingleEnded(eStructureType) Then
    strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
    strText &= "(W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat) & ")"
   ElseIf CStructuresMain.IsTypeAnyDifferential(eStructureType) Then
    strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
    strText &= "("
    strText &= "W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat)
    strText &= " S1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_S1, strTextFormat)
    strText &= ")"
   ElseIf CStructuresMain.IsTypeOnlyBroadside(eStructureType) Then
    strText = structLabelLayerData.Label_ID & ":L" & structLabelLayerData.LayerNumber_First & "/L" & structLabelLayerData.LayerNumber_Second & " " & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetImpedance & "Ω"c.ToString
    strText &= "("
    strText &= "W1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_W1, strTextFormat)
    strText &= " O1=" & Format(CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).Structure_O1, strTextFormat)
    strText &= ")"
   End If
   If _CEngineRef.DisplayImpedanceTolerance Then
    strText &= " Tol:" & CEngineRef.ImpStructuresRef.StructuresUsedList(structLabelLayerData.StructureIndex).TargetTolerance & "%"
   End If
   sizeStringProperties = CEngineRef.CouponFont.Get_Gerber_String_Size(strText, CEngineRef.STYLE2_3_ImpedanceTextSize, CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing)
   If sizeStringProperties.Width >= sngTextMaxLength Then sngTextMaxLength = sizeStringProperties.Width

   ' The parallel lists hold the current column until it is flushed below.
   arrStringCoordinates_Bottom.Add(pointTextLocation)
   arrStringText_Bottom.Add(strText)
   arrStringTextMaxLength_Bottom.Add(sizeStringProperties.Width)
   arrStructureID_Bottom.Add(intStructureID)

   ' Raises the same pad-collision and coupon-too-short flags as the bottom surface routine when a
   ' string passes the area's right edge.
   If pointTextLocation.X + sizeStringProperties.Width > objAreaBoundaries.Right Then
    _blnImpText_PadCollision = True
    _blnCouponTooShort = True
   End If

   pointTextLocation = New PointF(pointTextLocation.X, CSng(pointTextLocation.Y - sizeStringProperties.Height * 1.25))

   Dim pointTestVis As New PointF(CSng(pointTextLocation.X * sngFactor), CSng((pointTextLocation.Y - sizeStringProperties.Height) * sngFactor))
   If (Not objAreaBoundariesRegion.IsVisible(pointTestVis)) OrElse (C = arrLayersAndStructures.Count - 1) Then

    ' The right edge is the column's starting X plus its widest string, and each string ends
    ' there.
    Dim sngXPos_BottomText As Single = (pointTextLocation.X + sngTextMaxLength)
    For B As Integer = 0 To arrStringCoordinates_Bottom.Count - 1
     Dim sngXBegin As Single = sngXPos_BottomText - CSng(arrStringTextMaxLength_Bottom.Item(B))
     Dim pointTextLocation_Bott As New PointF(sngXBegin, CSng(arrStringCoordinates_Bottom(B).Y))
     ' Every buffered string of the column is drawn on this layer with the mirrored inner-layer
     ' routine, at its own row's Y and its right-aligned X.
     Call GenerateGerberStringLines_InnerLayer_Reversed(pointTextLocation_Bott, arrStringText_Bottom.Item(B).ToString, CInt(arrStructureID_Bottom.Item(B)), MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT, pintLayer)
    Next

    pointTextLocation = New PointF(CSng(pointTextLocation.X + sngTextMaxLength * 1.2), objAreaBoundaries.Top - sizeStringProperties.Height)
    sngTextMaxLength = 0.0F
    arrStringText_Bottom.Clear()
    arrStringCoordinates_Bottom.Clear()
    arrStringTextMaxLength_Bottom.Clear()
    arrStructureID_Bottom.Clear()
   End If

  Next C

  arrStringText_Bottom.Clear()
  arrStringCoordinates_Bottom.Clear()
  arrStringTextMaxLength_Bottom.Clear()
  arrStructureID_Bottom.Clear()
  objAreaBoundariesRegion.Dispose()

 End Sub

#End Region

End Class
