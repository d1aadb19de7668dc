' Turns text into scaled, positioned Gerber stroke lines and routes single-ended, coplanar and
' below-pad differential coupon structures between signal pads, all through the shared CEngineRef.
' Text methods look up each character's strokes in CEngineRef.CouponFont, scale and place them,
' choose a polarity from the layer type, and hand one CCouponGerberString to
' AddGerberString_And_Lines. The top and bottom wrappers only pick the stackup's first or last
' layer; the bottom one uses the mirrored path. Each routing method first tests the layer type and
' does nothing on the wrong type. On the right type it reads pad centres from SignalPadList, adds
' track (and for coplanar, anti-track) segments, records vertical space used, and stamps label and
' structure IDs onto the pads.
Imports StringTools
Imports System.Math
Imports System.Drawing
Imports ControlledImpedanceStructures
Imports StackLayerData

Partial Public NotInheritable Class CStyleEngine_Style_02_03

#Region "Private Variables"

#End Region

#Region "Generate Gerber Strings"
    ''' <summary>
    ''' Builds one text string on the given layer: each character's font strokes are scaled from the
    ''' 25-unit font height to STYLE2_3_ImpedanceTextSize, moved into a fixed slot for their index,
    ''' offset by ppntOrigin, and gathered into a single CCouponGerberString.
    ''' </summary>
    Public Sub GenerateGerberStringLines_InnerLayer(ByVal ppntOrigin As PointF, ByVal pstrText As String, ByVal pintStructureID As Integer, ByVal peTextType As eTEXTTYPE, pintLayerNumber As Integer)

        ' Collects the stroke lines of every character in text order; this list becomes the line
        ' set of the new Gerber string.
        Dim larrAllLLines As New ArrayList
        Dim larrCharacterLines As New ArrayList

        Dim lsngSizeFactor As Single

        Dim lcharLineCharacters() As Char
        Dim lstrCharacter As String


        Dim lsngCharacterSpacing As Single = 0
        Dim lintGerberStringID As Integer

        ' Example: a text size of 50 gives a factor of 2, so a font point at (10, 25) becomes (20,
        ' 50) before the origin and slot shift are added.
        lsngSizeFactor = CEngineRef.STYLE2_3_ImpedanceTextSize / 25      'The font is set for 25 as the baseline

        lcharLineCharacters = pstrText.ToCharArray

        lsngCharacterSpacing = 0

        ' The ID is the current string count plus one, read before the new string is passed to
        ' AddGerberString_And_Lines, so it follows the list length at the time of the call.
        lintGerberStringID = CEngineRef.GerberStringList.Count + 1



        'don't just add all the letters regardless of where they are - put each one in position
        For lintLoopIndex As Integer = 0 To lcharLineCharacters.Length - 1
            lstrCharacter = lcharLineCharacters(lintLoopIndex)

            ' Clear empties only the previous character's list; lines already added to
            ' larrAllLLines remain there, because that list holds the line objects themselves.
            larrCharacterLines.Clear()
            larrCharacterLines = CEngineRef.CouponFont.Generate_Lines_For_Character(lstrCharacter)


            'Force the character to be positioned in the correct location
            lsngCharacterSpacing = (CEngineRef.STYLE2_3_ImpedanceTextSize + CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing) * lintLoopIndex

            'Force the character to be positioned in the correct location
            For Each objCharLine As CGerberCharFontLine In larrCharacterLines

                ' Each character sits in a fixed slot of text size plus extra spacing, whatever
                ' its glyph width. Example: size 50, extra 10, index 2 gives an X shift of 120.
                With objCharLine

                    ' Scaling comes before translation, so ppntOrigin and the slot spacing are
                    ' already in final units and are not multiplied by the size factor.
                    Dim sngStartX As Single = .StartPoint.X * lsngSizeFactor
                    Dim sngStartY As Single = .StartPoint.Y * lsngSizeFactor
                    Dim sngEndX As Single = .EndPoint.X * lsngSizeFactor
                    Dim sngEndY As Single = .EndPoint.Y * lsngSizeFactor

                    ' The font line object is changed in place twice, first scaled and then
                    ' translated. The objects added to larrAllLLines therefore carry final board
                    ' coordinates.
                    .StartPoint = New PointF(sngStartX, sngStartY)
                    .EndPoint = New PointF(sngEndX, sngEndY)

                    Dim sngXStartAfterMove As Single = .StartPoint.X + ppntOrigin.X + lsngCharacterSpacing
                    Dim sngYStartAfterMove As Single = .StartPoint.Y + ppntOrigin.Y

                    Dim sngXEndAfterMove As Single = .EndPoint.X + ppntOrigin.X + lsngCharacterSpacing
                    Dim sngYEndAfterMove As Single = .EndPoint.Y + ppntOrigin.Y

                    .StartPoint = New PointF(sngXStartAfterMove, sngYStartAfterMove)
                    .EndPoint = New PointF(sngXEndAfterMove, sngYEndAfterMove)

                End With

                larrAllLLines.Add(objCharLine)
            Next

        Next

        ' A layer that is neither signal nor plane, and not mixed and processed as either, keeps
        ' this POSITIVE default.
        Dim elLayerPolarity As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE

        If (_CEngineRef.IsSignalLayer(pintLayerNumber) OrElse _CEngineRef.IsMixedLayerProcessedAsSignal(pintLayerNumber)) Then
            elLayerPolarity = eTEXT_DRAW_MODE.POSITIVE
        ElseIf (_CEngineRef.IsPlaneLayer(pintLayerNumber) OrElse _CEngineRef.IsMixedLayerProcessedAsPlane(pintLayerNumber)) Then
            ' Plane layers, and mixed layers processed as plane, get NEGATIVE text, so the strokes
            ' are drawn in the opposite sense to signal-layer text.
            elLayerPolarity = eTEXT_DRAW_MODE.NEGATIVE
        End If
        ' The stroke width is STYLE2_3_ImpedanceTextStrokeSize taken as is; it does not scale with
        ' the text size factor.
        Dim objString As New CCouponGerberString(pstrText, lintGerberStringID, pintStructureID,
                                                peTextType, larrAllLLines,
                                                CEngineRef.STYLE2_3_ImpedanceTextStrokeSize, pintLayerNumber, elLayerPolarity)

        'add the gerber string class to the list of strings being drawn
        CEngineRef.AddGerberString_And_Lines(objString)

    End Sub


    ''' <summary>
    ''' Produces mirrored text by reversing the character order and flipping each glyph horizontally
    ''' inside its cell, so the string reads correctly when the layer is seen from the other side.
    ''' Slotting, scaling, polarity and ID handling match the non-reversed method.
    ''' </summary>
    Public Sub GenerateGerberStringLines_InnerLayer_Reversed(ByVal ppntOrigin As PointF, ByVal pstrText As String, ByVal pintStructureID As Integer, ByVal peTextType As eTEXTTYPE, pintLayerNumber As Integer)
        ' The reversed string is also the text stored in the CCouponGerberString. Example: "AB"
        ' becomes "BA", so B takes slot 0 and A slot 1, and each glyph is then mirrored.
        pstrText = CStringFunctions.Reverse(pstrText)

        Dim larrAllLLines As New ArrayList
        Dim larrCharacterLines As New ArrayList

        Dim lsngSizeFactor As Single
        Dim lstrCharacter As String

        Dim lcharLineCharacters() As Char

        Dim lsngCharacterSpacing As Single = 0
        Dim lintGerberStringID As Integer

        lsngSizeFactor = CEngineRef.STYLE2_3_ImpedanceTextSize / 25     'The font is set for 25 as the baseline

        lcharLineCharacters = pstrText.ToCharArray

        lsngCharacterSpacing = 0

        lintGerberStringID = CEngineRef.GerberStringList.Count + 1


        'don't just add all the letters regardless of where they are - put each one in position
        For lintLoopIndex As Integer = 0 To lcharLineCharacters.Length - 1
            lstrCharacter = lcharLineCharacters(lintLoopIndex)

            larrCharacterLines.Clear()
            larrCharacterLines = CEngineRef.CouponFont.Generate_Lines_For_Character(lstrCharacter)


            'Force the character to be positioned in the correct location
            lsngCharacterSpacing = (CEngineRef.STYLE2_3_ImpedanceTextSize + CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing) * lintLoopIndex

            'Force the character to be positioned in the correct location
            For Each objCharLine As CGerberCharFontLine In larrCharacterLines
                ' Mirrors font X as 24 minus x, so x 0 maps to 24 and 24 maps to 0 within the
                ' cell. CInt rounds to the nearest integer (banker's rounding on .5) before the
                ' size factor is applied, so any fractional font coordinate loses its fraction
                ' here.
                objCharLine.StartPoint = New Point(CInt(-objCharLine.StartPoint.X + 24), CInt(objCharLine.StartPoint.Y))
                objCharLine.EndPoint = New Point(CInt(-objCharLine.EndPoint.X + 24), CInt(objCharLine.EndPoint.Y))
                'change the font setting to match the specified silkscreen text size
                'since the font is defined as 25 units high, use the ratio to set the correct size

                With objCharLine
                    Dim sngStartX As Single = .StartPoint.X * lsngSizeFactor
                    Dim sngStartY As Single = .StartPoint.Y * lsngSizeFactor
                    Dim sngEndX As Single = .EndPoint.X * lsngSizeFactor
                    Dim sngEndY As Single = .EndPoint.Y * lsngSizeFactor

                    .StartPoint = New PointF(sngStartX, sngStartY)
                    .EndPoint = New PointF(sngEndX, sngEndY)

                    ' As in the non-reversed path, the origin and slot shift are added after
                    ' scaling, so the mirrored glyph stays inside its own slot.
                    Dim sngXStartAfterMove As Single = .StartPoint.X + ppntOrigin.X + lsngCharacterSpacing
                    Dim sngYStartAfterMove As Single = .StartPoint.Y + ppntOrigin.Y

                    Dim sngXEndAfterMove As Single = .EndPoint.X + ppntOrigin.X + lsngCharacterSpacing
                    Dim sngYEndAfterMove As Single = .EndPoint.Y + ppntOrigin.Y

                    .StartPoint = New PointF(sngXStartAfterMove, sngYStartAfterMove)
                    .EndPoint = New PointF(sngXEndAfterMove, sngYEndAfterMove)

                End With

                larrAllLLines.Add(objCharLine)
            Next

        Next

        Dim elLayerPolarity As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE

        ' Polarity follows the same layer-type rules as the non-reversed method, with POSITIVE
        ' kept for any other layer type.
        If (_CEngineRef.IsSignalLayer(pintLayerNumber) OrElse _CEngineRef.IsMixedLayerProcessedAsSignal(pintLayerNumber)) Then
            elLayerPolarity = eTEXT_DRAW_MODE.POSITIVE
        ElseIf (_CEngineRef.IsPlaneLayer(pintLayerNumber) OrElse _CEngineRef.IsMixedLayerProcessedAsPlane(pintLayerNumber)) Then
            elLayerPolarity = eTEXT_DRAW_MODE.NEGATIVE
        End If

        Dim objString As New CCouponGerberString(pstrText, lintGerberStringID, pintStructureID,
                                                peTextType, larrAllLLines,
                                                CEngineRef.STYLE2_3_ImpedanceTextStrokeSize, pintLayerNumber, elLayerPolarity)

        'add the gerber string class to the list of strings being drawn
        CEngineRef.AddGerberString_And_Lines(objString)
    End Sub

    ''' <summary>
    ''' Text on the top layer, read from above.
    ''' </summary>
    Public Sub GenerateGerberStringLines_TopLayer(ByVal ppntOrigin As PointF, ByVal pstrText As String, ByVal pintStructureID As Integer, ByVal peTextType As eTEXTTYPE)
        ' The top layer is the stackup's first layer number, so the polarity test runs against
        ' that layer's signal or plane type.
        GenerateGerberStringLines_InnerLayer(ppntOrigin, pstrText, pintStructureID, peTextType, _CEngineRef.StackupRef.FirstLayerNumber)
    End Sub

    ''' <summary>
    ''' Mirrored text on the bottom layer, so it reads correctly from below the board.
    ''' </summary>
    Public Sub GenerateGerberStringLines_BottomLayer_Reversed(ByVal ppntOrigin As PointF, ByVal pstrText As String, ByVal pintStructureID As Integer, ByVal peTextType As eTEXTTYPE)
        ' The bottom layer is the stackup's last layer number; its text goes through the reversed
        ' path, so both character order and glyph shape are mirrored.
        GenerateGerberStringLines_InnerLayer_Reversed(ppntOrigin, pstrText, pintStructureID, peTextType, _CEngineRef.StackupRef.LastLayerNumber)
    End Sub

#End Region

    ''' <summary>
    ''' Returns a rectangle for impedance text between pads near the middle of the first layer's
    ''' signal pad row. The corners are set inward from the pad1 and pad4 centres by pad-width,
    ''' ground-width, spacing and, for style 3, probe-footprint offsets.
    ''' </summary>
    Private Function GetImpedanceText_CenterRectangular_Area() As RectangleF
        'Get a rectangular area relative to the center pads
        Dim lsngScaleFactor As Single = CEngineRef.GetCurrentUnitsConversionFactor()

        Dim lintLayerNumber As Integer = _CEngineRef.StackupRef.FirstLayerNumber
        'Get the ground width and structure width
        Dim lintPadIndex1 As Integer = Get_Signal_Pad_Index(CEngineRef.TotalNumberOfSignalPads / 2 - 1, lintLayerNumber)
        ' The positions count/2 - 1 through count/2 + 2 straddle the middle of the row; with 8
        ' pads they are 3, 4, 5 and 6.
        Dim lintPadIndex2 As Integer = Get_Signal_Pad_Index(CEngineRef.TotalNumberOfSignalPads / 2, lintLayerNumber)
        Dim lintPadIndex3 As Integer = Get_Signal_Pad_Index(CEngineRef.TotalNumberOfSignalPads / 2 + 1, lintLayerNumber)
        Dim lintPadIndex4 As Integer = Get_Signal_Pad_Index(CEngineRef.TotalNumberOfSignalPads / 2 + 2, lintLayerNumber)

        ' 1) Figure out the spacing being used in the design 

        Dim lsngStructureWidth As Single = CEngineRef.SignalPadList(lintPadIndex1).PadSize.Width * 0.5
        ' GND width is derived from CEngineRef.STYLE2_3_Ground_Pad_Size to compensate for over etched pads
        Dim lsngGroundWidth As Single = CEngineRef.STYLE2_3_Ground_Pad_Size / 0.75

        ' lsngStructureWidth is half of pad1's width. lsngGroundWidth is STYLE2_3_Ground_Pad_Size
        ' divided by 0.75, so a size of 30 gives 40.
        Dim Pad1Center As PointF = CEngineRef.SignalPadList(lintPadIndex1).PadCenterPoint
        Dim Pad2Center As PointF = CEngineRef.SignalPadList(lintPadIndex2).PadCenterPoint
        Dim Pad3Center As PointF = CEngineRef.SignalPadList(lintPadIndex3).PadCenterPoint
        Dim Pad4Center As PointF = CEngineRef.SignalPadList(lintPadIndex4).PadCenterPoint
        'Vertical coord 
        Dim UL_PointV As PointF
        Dim LL_PointV As PointF
        ' If the style is neither STYLE2 nor STYLE3, both corner points keep their default (0, 0),
        ' and the returned rectangle is empty at the origin.
        If (CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE2) Then

            ' Style 2 example: pad1 at (100, 50), half width 10 and space 5 give UL (115, 60).
            ' Pad4 at (300, 120) gives LL (285, 90), so the rectangle is 170 wide and 30 tall.
            UL_PointV = New PointF(Pad1Center.X + lsngStructureWidth + CEngineRef.STYLE2_3_SpaceBetweenStructures, Pad1Center.Y + lsngStructureWidth)
            LL_PointV = New PointF(Pad4Center.X - lsngStructureWidth - CEngineRef.STYLE2_3_SpaceBetweenStructures, (Pad4Center.Y) - (lsngStructureWidth * 3))

        ElseIf (CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE3) Then
            ' Style 3 first pulls pad1 and pad4 inward by the X position of differential probe
            ' footprint element 2, times the unit factor. These lines also apply Y offsets, and
            ' the next two lines add more. UL's Y therefore ends at pad1.Y + 2 × half width, and
            ' LL's Y at pad4.Y - 4 × half width.
            Pad1Center = New PointF(Pad1Center.X + CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * (lsngScaleFactor), Pad1Center.Y + lsngStructureWidth)
            Pad4Center = New PointF(Pad4Center.X - CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * (lsngScaleFactor), (Pad4Center.Y) - (lsngStructureWidth * 3))
            ' In style 3 the horizontal inset from each pad uses the ground width plus the
            ' structure spacing, not the half pad width used in style 2.
            UL_PointV = New PointF(Pad1Center.X + lsngGroundWidth + CEngineRef.STYLE2_3_SpaceBetweenStructures, Pad1Center.Y + (lsngStructureWidth / 1))
            LL_PointV = New PointF(Pad4Center.X - lsngGroundWidth - CEngineRef.STYLE2_3_SpaceBetweenStructures, (Pad4Center.Y) - (lsngStructureWidth))

        End If
        ' Width and height are LL minus UL, so the rectangle has a positive size only when LL lies
        ' to the right of UL and has a larger Y.
        Dim lsngWidth As Single = LL_PointV.X - UL_PointV.X
        Dim lsngHeight As Single = LL_PointV.Y - UL_PointV.Y
        Return New RectangleF(UL_PointV.X, UL_PointV.Y, lsngWidth, lsngHeight)

    End Function
    ''' <summary>
    ''' Linear scan that returns True at the first entry whose Label_ID and StructureIndex both
    ''' equal those of the given entry; an empty list returns False. Each list element must be a
    ''' structLABEL_STRUCTURE_LAYER_DATA, or CType throws InvalidCastException. Neither ByRef
    ''' argument is changed.
    ''' </summary>
    Public Function CheckLabelStructureAlreadyAdded(ByRef a_CurrentlabelIDStructureIndex As MConstants_MISC.structLABEL_STRUCTURE_LAYER_DATA, ByRef a_labelsStructArray As System.Collections.ArrayList) As Boolean

        Dim structArrayLenght As Integer = a_labelsStructArray.Count
        Dim a_labelIDStructureIndex_temp As MConstants_MISC.structLABEL_STRUCTURE_LAYER_DATA
        Dim isAdded As Boolean = False
        For i As Integer = 0 To structArrayLenght - 1

            a_labelIDStructureIndex_temp = CType(a_labelsStructArray(i), MConstants_MISC.structLABEL_STRUCTURE_LAYER_DATA)

            ' Both fields must match, so the same label with a different structure index counts as
            ' not yet added.
            If ((a_CurrentlabelIDStructureIndex.Label_ID = a_labelIDStructureIndex_temp.Label_ID) AndAlso _
                (a_CurrentlabelIDStructureIndex.StructureIndex = a_labelIDStructureIndex_temp.StructureIndex)) Then

                isAdded = True
                Exit For
            End If

        Next

        Return isAdded

    End Function


    ''' <summary>
    ''' Routes a single-ended structure as a straight run offset in Y from the start and end pads.
    ''' At each end a leg runs from the pad towards the run and a 45-degree corner joins it, then
    ''' vertical space and pad IDs are recorded. Layers that are not signal, and not mixed and
    ''' processed as signal, get nothing.
    ''' </summary>
    Private Sub Add_Structure_SingleEnded(ByRef a_intIDLabelID As Integer,
                                          ByRef a_intStartPadIndex As Integer,
                                          ByRef a_intEndPadIndex As Integer,
                                          ByRef a_structure As CStructure)

        Dim start_ppntCorrectedPadLocation As PointF = CEngineRef.SignalPadList(a_intStartPadIndex).PadCenterPoint
        Dim end_ppntCorrectedPadLocation As PointF = CEngineRef.SignalPadList(a_intEndPadIndex).PadCenterPoint
        Dim lintStructureID As Integer = a_structure.Structure_ID
        Dim lintLayerNumber As Integer = a_structure.SignalLayer1
        Dim lsngStructureLineWidth As Single = a_structure.Structure_W1
        Dim lsngTraceYSpacing As Single
        Dim leStyle2_3_SignalPadPlacement As eSTYLE2_3_SIGNALPLACEMENT
        'Determin GND below or above
        Dim start_X_Offset As Single
        If (CEngineRef.IsSignalLayer(lintLayerNumber) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(lintLayerNumber)) Then

            ' Single-ended routing passes zero for every spacing argument except the line width,
            ' so only W1 and the structure type influence the Y spacing.
            lsngTraceYSpacing = GetTraceYSpacing(CEngineRef.SignalPadList(a_intStartPadIndex).SignalID, lintLayerNumber, lsngStructureLineWidth, 0, 0, 0, 0, a_structure.Structure_MainType)

            'Start by determining the location of the ground outside of the actual structure.  
            'Then we can determine at what coordinate to begin the angled track
            leStyle2_3_SignalPadPlacement = IsSignalAboveOrBelowGND(CEngineRef.SignalPadList(a_intStartPadIndex).SignalID)

            ' Above ground keeps the Y spacing positive and makes the offset negative; below
            ' ground does the opposite. The opposite signs make each leg stop |offset| short of
            ' the run. If the placement is neither value, the offset stays 0, the leg reaches the
            ' run directly and the corner segment has zero length.
            If (leStyle2_3_SignalPadPlacement = eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND) Then
                start_X_Offset = -1 * (CEngineRef.GetAngledTraceDragBackDistance(CEngineRef.STYLE2_3_AngledTraceDistance))
                leStyle2_3_SignalPadPlacement = eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND
            ElseIf (leStyle2_3_SignalPadPlacement = eSTYLE2_3_SIGNALPLACEMENT.BELOWGND) Then
                lsngTraceYSpacing = -lsngTraceYSpacing
                start_X_Offset = CEngineRef.GetAngledTraceDragBackDistance(CEngineRef.STYLE2_3_AngledTraceDistance)
                leStyle2_3_SignalPadPlacement = eSTYLE2_3_SIGNALPLACEMENT.BELOWGND
            End If

            '*******************************************
            'Determine location of the lower signal pad
            Dim pntXTracePointA As New PointF(start_ppntCorrectedPadLocation.X, start_ppntCorrectedPadLocation.Y + lsngTraceYSpacing)
            Dim pntXTracePointB As New PointF(end_ppntCorrectedPadLocation.X, end_ppntCorrectedPadLocation.Y + lsngTraceYSpacing)

            ' The run is shortened by |offset| at both ends so it starts and stops where the
            ' corners finish. Example: pad at (0, 0), spacing 50, above ground, offset -10 gives a
            ' run from (10, 50), a leg from (0, 0) to (0, 40) and a corner from (10, 50) to (0,
            ' 40).
            pntXTracePointA.X = pntXTracePointA.X + System.Math.Abs(start_X_Offset)
            pntXTracePointB.X = pntXTracePointB.X - System.Math.Abs(start_X_Offset)

            '**************************************
            'Add the main trace
            CEngineRef.AddTrace(lintStructureID, pntXTracePointA, pntXTracePointB, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'add lines from the ground setup                    
            Dim pntXTraceAngleA As New PointF(start_ppntCorrectedPadLocation.X, start_ppntCorrectedPadLocation.Y + lsngTraceYSpacing)
            Dim pntXTraceAngleB As PointF
            Dim pntXTraceAngleC As New PointF(start_ppntCorrectedPadLocation.X, start_ppntCorrectedPadLocation.Y)

            ' The offset, although named for X, also sets the Y end of the leg; the same size on
            ' both axes is what makes the corner 45 degrees.
            pntXTraceAngleA.Y = pntXTraceAngleA.Y + start_X_Offset
            CEngineRef.AddTrace(lintStructureID, pntXTraceAngleA, pntXTraceAngleC, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            pntXTraceAngleB = pntXTracePointA
            CEngineRef.AddTrace(lintStructureID, pntXTraceAngleB, pntXTraceAngleA, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)


            '*************************************************************
            'Determine location of the ground below the upper signal pad
            pntXTraceAngleA = New PointF(end_ppntCorrectedPadLocation.X, end_ppntCorrectedPadLocation.Y + lsngTraceYSpacing)
            ' The end pad repeats the start-pad construction, with its corner meeting the run at
            ' end.X - |offset|.
            pntXTraceAngleC = New PointF(end_ppntCorrectedPadLocation.X, end_ppntCorrectedPadLocation.Y)

            pntXTraceAngleA.Y = pntXTraceAngleA.Y + start_X_Offset
            CEngineRef.AddTrace(lintStructureID, pntXTraceAngleA, pntXTraceAngleC, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            pntXTraceAngleB = pntXTracePointB
            CEngineRef.AddTrace(lintStructureID, pntXTraceAngleB, pntXTraceAngleA, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'Update the availably vertical space 
            UpdateVerticalSpaceUsed_SE(pntXTracePointA.Y, lsngStructureLineWidth, start_ppntCorrectedPadLocation.Y, leStyle2_3_SignalPadPlacement)
            'Assign the structure layer to the pad so the pad doesn't get created
            Assign_LabelID_To_SignalPad_Single(CEngineRef.SignalPadList(a_intStartPadIndex).SignalID, _
                                               CEngineRef.SignalPadList(a_intEndPadIndex).SignalID, _
                                               a_intIDLabelID)

            ' Both pads receive the structure ID together with the structure's signal layer, after
            ' the label ID has been assigned to the same pair.
            Assign_StructureID_To_SignalPad_Single(CEngineRef.SignalPadList(a_intStartPadIndex).SignalID, _
                                                   CEngineRef.SignalPadList(a_intEndPadIndex).SignalID, _
                                                   lintStructureID, lintLayerNumber)


        End If

    End Sub

    ''' <summary>
    ''' Same geometry as the single-ended route, but only on mixed layers processed as plane. Each
    ''' track segment is preceded by an anti-track along the same endpoints, which clears plane
    ''' copper around the run, the legs and the corners.
    ''' </summary>
    Private Sub Add_Structure_SingleEnded_Coplanar_Waveguide(ByRef a_intIDLabelID As Integer,
                                          ByRef a_intStartPadIndex As Integer,
                                          ByRef a_intEndPadIndex As Integer,
                                          ByRef a_structure As CStructure)

        Dim start_ppntCorrectedPadLocation As PointF = CEngineRef.SignalPadList(a_intStartPadIndex).PadCenterPoint
        Dim end_ppntCorrectedPadLocation As PointF = CEngineRef.SignalPadList(a_intEndPadIndex).PadCenterPoint
        Dim lintStructureID As Integer = a_structure.Structure_ID
        Dim lintLayerNumber As Integer = a_structure.SignalLayer1
        Dim lsngStructureLineWidth As Single = a_structure.Structure_W1
        Dim lsngStrucutreLineSpacing As Single = a_structure.Structure_D1
        ' Anti-track width W1 + 2 × D1 leaves D1 of clearance on each side of a track that shares
        ' its centre line. Example: W1 5 and D1 4 give 13.
        Dim lsngAntitraceWidth = lsngStructureLineWidth + (2 * lsngStrucutreLineSpacing)
        Dim lsngTraceYSpacing As Single
        Dim leStyle2_3_SignalPadPlacement As eSTYLE2_3_SIGNALPLACEMENT
        'Determin GND below or above
        Dim start_X_Offset As Single
        ' Only mixed layers processed as plane are routed here; pure signal and pure plane layers
        ' add nothing and assign no pad IDs.
        If (CEngineRef.IsMixedLayerProcessedAsPlane(lintLayerNumber)) Then

            lsngTraceYSpacing = GetTraceYSpacing(CEngineRef.SignalPadList(a_intStartPadIndex).SignalID, lintLayerNumber, lsngStructureLineWidth, 0, 0, 0, 0, a_structure.Structure_MainType)

            'Start by determining the location of the ground outside of the actual structure.  
            'Then we can determine at what coordinate to begin the angled track
            leStyle2_3_SignalPadPlacement = IsSignalAboveOrBelowGND(CEngineRef.SignalPadList(a_intStartPadIndex).SignalID)

            If (leStyle2_3_SignalPadPlacement = eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND) Then
                start_X_Offset = -1 * (CEngineRef.GetAngledTraceDragBackDistance(CEngineRef.STYLE2_3_AngledTraceDistance))
                leStyle2_3_SignalPadPlacement = eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND
            ElseIf (leStyle2_3_SignalPadPlacement = eSTYLE2_3_SIGNALPLACEMENT.BELOWGND) Then
                lsngTraceYSpacing = -lsngTraceYSpacing
                start_X_Offset = (CEngineRef.GetAngledTraceDragBackDistance(CEngineRef.STYLE2_3_AngledTraceDistance))
                leStyle2_3_SignalPadPlacement = eSTYLE2_3_SIGNALPLACEMENT.BELOWGND
            End If

            '*******************************************
            'Determine location of the lower signal pad
            Dim pntXTracePointA As New PointF(start_ppntCorrectedPadLocation.X, start_ppntCorrectedPadLocation.Y + lsngTraceYSpacing)
            Dim pntXTracePointB As New PointF(end_ppntCorrectedPadLocation.X, end_ppntCorrectedPadLocation.Y + lsngTraceYSpacing)
            pntXTracePointA.X = pntXTracePointA.X + System.Math.Abs(start_X_Offset)
            pntXTracePointB.X = pntXTracePointB.X - System.Math.Abs(start_X_Offset)
            '**************************************
            'Add the main trace
            CEngineRef.AddAntiTrace(pntXTracePointA, pntXTracePointB, lsngAntitraceWidth, lintLayerNumber, eTRACE_PEN_SHAPE.ROUND, False)
            CEngineRef.AddTrace(lintStructureID, pntXTracePointA, pntXTracePointB, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'add lines from the ground setup                    
            Dim pntXTraceAngleA As New PointF(start_ppntCorrectedPadLocation.X, start_ppntCorrectedPadLocation.Y + lsngTraceYSpacing)
            Dim pntXTraceAngleB As PointF
            Dim pntXTraceAngleC As New PointF(start_ppntCorrectedPadLocation.X, start_ppntCorrectedPadLocation.Y)
            pntXTraceAngleA.Y = pntXTraceAngleA.Y + start_X_Offset
            CEngineRef.AddAntiTrace(pntXTraceAngleA, pntXTraceAngleC, lsngAntitraceWidth, lintLayerNumber, eTRACE_PEN_SHAPE.ROUND, False)
            CEngineRef.AddTrace(lintStructureID, pntXTraceAngleA, pntXTraceAngleC, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)


            pntXTraceAngleB = pntXTracePointA
            CEngineRef.AddAntiTrace(pntXTraceAngleB, pntXTraceAngleA, lsngAntitraceWidth, lintLayerNumber, eTRACE_PEN_SHAPE.ROUND, False)
            CEngineRef.AddTrace(lintStructureID, pntXTraceAngleB, pntXTraceAngleA, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)


            '*************************************************************
            'Determine location of the ground below the upper signal pad
            pntXTraceAngleA = New PointF(end_ppntCorrectedPadLocation.X, end_ppntCorrectedPadLocation.Y + lsngTraceYSpacing)
            pntXTraceAngleC = New PointF(end_ppntCorrectedPadLocation.X, end_ppntCorrectedPadLocation.Y)
            ' The inset at the end pad matches the start pad, so the clearance and the track
            ' corner stay symmetric.
            pntXTraceAngleA.Y = pntXTraceAngleA.Y + start_X_Offset
            CEngineRef.AddAntiTrace(pntXTraceAngleA, pntXTraceAngleC, lsngAntitraceWidth, lintLayerNumber, eTRACE_PEN_SHAPE.ROUND, False)
            CEngineRef.AddTrace(lintStructureID, pntXTraceAngleA, pntXTraceAngleC, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            pntXTraceAngleB = pntXTracePointB
            CEngineRef.AddAntiTrace(pntXTraceAngleB, pntXTraceAngleA, lsngAntitraceWidth, lintLayerNumber, eTRACE_PEN_SHAPE.ROUND, False)
            CEngineRef.AddTrace(lintStructureID, pntXTraceAngleB, pntXTraceAngleA, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'Update the availably vertical space 
            UpdateVerticalSpaceUsed_SE(pntXTracePointA.Y, lsngStructureLineWidth, start_ppntCorrectedPadLocation.Y, leStyle2_3_SignalPadPlacement)
            'Assign the structure layer to the pad so the pad doesn't get created
            Assign_LabelID_To_SignalPad_Single(CEngineRef.SignalPadList(a_intStartPadIndex).SignalID, _
                                               CEngineRef.SignalPadList(a_intEndPadIndex).SignalID, _
                                               a_intIDLabelID)

            Assign_StructureID_To_SignalPad_Single(CEngineRef.SignalPadList(a_intStartPadIndex).SignalID, _
                                                   CEngineRef.SignalPadList(a_intEndPadIndex).SignalID, _
                                                   lintStructureID, lintLayerNumber)


        End If

    End Sub

    ''' <summary>
    ''' Routes a differential pair as two nested paths below the pads. Each path leaves its pad
    ''' diagonally, drops vertically, turns a 45-degree corner into a long horizontal run, and
    ''' returns the same way into its end pad. The second path runs S1 + W1 further down, with its
    ''' corners shifted by a delta from the engine.
    ''' </summary>
    Private Sub Add_Structure_Diff_Below(ByRef a_intIDLabelID As Integer,
                                         ByRef a_intStartSigPad1Index As Integer,
                                         ByRef a_intStartSigPad2Index As Integer,
                                         ByRef a_intEndSigPad1Index As Integer,
                                         ByRef a_intEndSigPad2Index As Integer,
                                         ByRef a_structure As CStructure)

        Dim start_ppntCorrectedSignalPad1Location As PointF = CEngineRef.SignalPadList(a_intStartSigPad1Index).PadCenterPoint
        Dim start_ppntCorrectedSignalPad2Location As PointF = CEngineRef.SignalPadList(a_intStartSigPad2Index).PadCenterPoint
        Dim end_ppntCorrectedSignalPad1Location As PointF = CEngineRef.SignalPadList(a_intEndSigPad1Index).PadCenterPoint
        Dim end_ppntCorrectedSignalPad2Location As PointF = CEngineRef.SignalPadList(a_intEndSigPad2Index).PadCenterPoint
        Dim lintStructureID As Integer = a_structure.Structure_ID
        Dim lintLayerNumber As Integer = a_structure.SignalLayer1
        Dim lsngStructureLineWidth As Single = a_structure.Structure_W1
        Dim lsngStructureSpacing As Single = a_structure.Structure_S1
        Dim lsngTraceYSpacing As Single

        ' Only signal layers, or mixed layers processed as signal, are routed; anything else
        ' leaves the pads without traces or IDs.
        If (CEngineRef.IsSignalLayer(lintLayerNumber) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(lintLayerNumber)) Then

            ' lsngVerticalLineLength, from GetSquareDistanceFromS1 on the two start pads, sets the
            ' size of the diagonal first and last steps at each pad.
            Dim lsngVerticalLineLength As Single = CEngineRef.GetSquareDistanceFromS1(start_ppntCorrectedSignalPad1Location, start_ppntCorrectedSignalPad2Location, lsngStructureSpacing, lsngStructureLineWidth)
            ' A centre-to-centre spacing of S1 + W1 leaves an edge gap of S1 between two parallel
            ' runs of width W1. Example: S1 6 and W1 4 put the centres 10 apart with a 6 gap.
            Dim lsngStructure_S1_Plus_W1 As Single = (lsngStructureSpacing + lsngStructureLineWidth)


            lsngTraceYSpacing = GetTraceYSpacing(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, lintLayerNumber, lsngStructureLineWidth, lsngStructureSpacing, 0, 0, 0, a_structure.Structure_MainType)

            'Start by determining the location of the ground outside of the actual structure.  
            'Then we can determine at what coordinate to begin the angled track
            Dim lsngYExtend As Single = CEngineRef.GetAngledTraceDragBackDistance(CEngineRef.STYLE2_3_AngledTraceDistance)
            ' The spacing is always negated here, and the placement is not looked up, so the pair
            ' is always routed below the pads.
            lsngTraceYSpacing = -lsngTraceYSpacing

            'go down vertically from the signal pad and the amount of 'S1'
            Dim pntTopMainTrace1PointA As New PointF(start_ppntCorrectedSignalPad1Location.X, start_ppntCorrectedSignalPad1Location.Y)
            ' The first step is diagonal: X and Y both drop by lsngVerticalLineLength, so the path
            ' leaves pad1 at 45 degrees before the vertical leg.
            Dim pntTopMainTrace1PointB As New PointF(start_ppntCorrectedSignalPad1Location.X - lsngVerticalLineLength, start_ppntCorrectedSignalPad1Location.Y - lsngVerticalLineLength)
            CEngineRef.AddTrace(lintStructureID, pntTopMainTrace1PointA, pntTopMainTrace1PointB, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)


            ' The vertical leg stops lsngYExtend short of the horizontal run. The next segment
            ' then cuts the corner by the same amount on both axes. For example, with an extend of
            ' 10 the corner becomes a 45 degree chamfer of 10 by 10.
            Dim pntTopMainTrace1PointC As New PointF(pntTopMainTrace1PointB.X, pntTopMainTrace1PointA.Y + lsngTraceYSpacing + lsngYExtend)
            CEngineRef.AddTrace(lintStructureID, pntTopMainTrace1PointB, pntTopMainTrace1PointC, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'add a trace to parallel to the signal trace - go left
            Dim pntTopMainTraceOut1PointD As New PointF((start_ppntCorrectedSignalPad1Location.X - lsngVerticalLineLength) + lsngYExtend, pntTopMainTrace1PointA.Y + lsngTraceYSpacing) ' this is rounting the top left corner
            ' D lies on the run's Y at lsngYExtend to the right of B's X, completing the corner at
            ' the start end of the first path.
            CEngineRef.AddTrace(lintStructureID, pntTopMainTrace1PointC, pntTopMainTraceOut1PointD, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'This routes the bottom left trace
            Dim pntTopMainTraceOut1PointE As New PointF(end_ppntCorrectedSignalPad1Location.X + lsngVerticalLineLength - lsngYExtend, pntTopMainTrace1PointA.Y + lsngTraceYSpacing)
            ' The run ends at E, lsngYExtend short of end.X + length, so the corner up to Z
            ' mirrors the start corner with the same extend on both axes.
            CEngineRef.AddTrace(lintStructureID, pntTopMainTraceOut1PointD, pntTopMainTraceOut1PointE, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
            'routing bottom right trace
            Dim pntTopMainTraceOut1PointZ As New PointF(end_ppntCorrectedSignalPad1Location.X + lsngVerticalLineLength, pntTopMainTrace1PointC.Y)
            CEngineRef.AddTrace(lintStructureID, pntTopMainTraceOut1PointE, pntTopMainTraceOut1PointZ, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
            'routing bottom right trace
            Dim pntTopMainTraceBottomRight_PointY As New PointF(end_ppntCorrectedSignalPad1Location.X + lsngVerticalLineLength, end_ppntCorrectedSignalPad1Location.Y - lsngVerticalLineLength)
            ' From Z the path goes straight to end.Y - length, and the next segment joins the end
            ' pad diagonally, mirroring the exit from the start pad.
            CEngineRef.AddTrace(lintStructureID, pntTopMainTraceOut1PointZ, pntTopMainTraceBottomRight_PointY, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'routing bottom right trace
            Dim pntTopMainTraceReturnToOriginal As New PointF(end_ppntCorrectedSignalPad1Location.X, end_ppntCorrectedSignalPad1Location.Y)
            CEngineRef.AddTrace(lintStructureID, pntTopMainTraceBottomRight_PointY, pntTopMainTraceReturnToOriginal, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            '******************************************
            'Routing Bottom Right to Bottom Left
            Dim lsng_SP2P_Delta As Single = CEngineRef.Get_Diff_Second_Trace_Delta_Point(lsngStructureSpacing, lsngStructureLineWidth, 0)
            ' The second path leaves pad2 diagonally in the opposite X direction (+length,
            ' -length) from the first path's exit.
            Dim pntLowerMainTrace2PointAA = New PointF(start_ppntCorrectedSignalPad2Location.X + lsngVerticalLineLength, start_ppntCorrectedSignalPad2Location.Y - lsngVerticalLineLength)
            CEngineRef.AddTrace(lintStructureID, start_ppntCorrectedSignalPad2Location, pntLowerMainTrace2PointAA, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
            'change to y plus go up
            Dim pntLowerMainTrace2PointAB = New PointF(pntLowerMainTrace2PointAA.X, pntTopMainTrace1PointC.Y - lsng_SP2P_Delta)
            ' lsng_SP2P_Delta, from Get_Diff_Second_Trace_Delta_Point with S1 and W1, shifts the
            ' second path's corners relative to the first path's C, D, E and Z points.
            CEngineRef.AddTrace(lintStructureID, pntLowerMainTrace2PointAA, pntLowerMainTrace2PointAB, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'change to plus go to the left
            Dim pntLowerMainTrace2PointBA = New PointF(pntTopMainTraceOut1PointD.X - lsng_SP2P_Delta, start_ppntCorrectedSignalPad2Location.Y + lsngTraceYSpacing - lsngStructure_S1_Plus_W1)
            ' The second run's Y is pad2.Y + spacing - (S1 + W1); when the two start pads share a
            ' Y, it lies S1 + W1 below the first run.
            CEngineRef.AddTrace(lintStructureID, pntLowerMainTrace2PointAB, pntLowerMainTrace2PointBA, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'add a trace across to the left to the end pad
            Dim pntLowerMainTrace2PointBZ = New PointF(pntTopMainTraceOut1PointE.X + lsng_SP2P_Delta, start_ppntCorrectedSignalPad2Location.Y + lsngTraceYSpacing - lsngStructure_S1_Plus_W1)
            CEngineRef.AddTrace(lintStructureID, pntLowerMainTrace2PointBA, pntLowerMainTrace2PointBZ, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'now at the top right pad corral - go vertically down
            Dim pntLowerMainTrace2PointCA As New PointF(end_ppntCorrectedSignalPad2Location.X - lsngVerticalLineLength, pntTopMainTraceOut1PointZ.Y - lsng_SP2P_Delta)
            ' CA uses end pad2's X less the diagonal length, and Z's Y less the delta, mirroring
            ' the corner at the start end.
            CEngineRef.AddTrace(lintStructureID, pntLowerMainTrace2PointBZ, pntLowerMainTrace2PointCA, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            ' From CB the path joins end pad2 with a final diagonal, closing the second path as
            ' the first one closes.
            Dim pntLowerMainTrace2PointCB As New PointF(pntLowerMainTrace2PointCA.X, end_ppntCorrectedSignalPad2Location.Y - lsngVerticalLineLength)
            CEngineRef.AddTrace(lintStructureID, pntLowerMainTrace2PointCA, pntLowerMainTrace2PointCB, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            'got to the start of other pad.  Done.
            CEngineRef.AddTrace(lintStructureID, pntLowerMainTrace2PointCB, end_ppntCorrectedSignalPad2Location, lsngStructureLineWidth, lintLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            '****************************************
            'Update the availably vertical space 
            UpdateVerticalSpaceUsed_DIFF(pntLowerMainTrace2PointBA.Y, lsngStructureLineWidth, start_ppntCorrectedSignalPad1Location.Y, eSTYLE2_3_SIGNALPLACEMENT.BELOWGND)

            'Assign the structure layer to the pad so the pad doesn't get created
            Assign_LabelID_To_SignalPad_Pair(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID,
                                             CEngineRef.SignalPadList(a_intStartSigPad2Index).SignalID,
                                             CEngineRef.SignalPadList(a_intEndSigPad1Index).SignalID,
                                             CEngineRef.SignalPadList(a_intEndSigPad2Index).SignalID,
                                             a_intIDLabelID)


            ' The vertical space update above is passed the second run's Y, the lower run of the
            ' pair, with BELOWGND fixed. This call then assigns the structure ID and layer to all
            ' four signal IDs, with a final argument of 0.
            Assign_Structure_To_Signal_SignalPad_Pair(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intStartSigPad2Index).SignalID,
                                                      CEngineRef.SignalPadList(a_intEndSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad2Index).SignalID,
                                                      lintStructureID, lintLayerNumber, 0)

        End If

    End Sub

End Class
