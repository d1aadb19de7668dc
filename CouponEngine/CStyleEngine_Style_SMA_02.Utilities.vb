' Turns coupon data into drawable Gerber geometry and reports layout problems for this coupon
' style. The three text routines stroke a string character by character from the engine's coupon
' font, place the strokes, and register them with the engine as one Gerber string. As they go,
' they raise the shared flags for text out of bounds and text hitting a pad.
' GenerateImpedanceString builds the label those routines draw, and Generate_CouponSize sets the
' coupon size and the too-short flag. CheckForErrors reads all the flags later, so text generation
' and sizing must run before it for its report to reflect the current layout.
Imports ControlledImpedanceStructures
Imports Metrics

Partial Public NotInheritable Class CStyleEngine_Style_SMA_02

#Region " Member Variables "

    'Error checking related

#End Region

#Region " Utilities "

    ''' <summary>
    ''' Strokes pstrText onto the first stackup layer and returns the rightmost X reached. Each
    ''' character's font lines are scaled, moved by the origin, the style text offset and a
    ''' per-character advance, then centred vertically on the origin. The left and right X extents
    ''' gathered along the way drive the boundary and pad-collision flags.
    ''' </summary>
    Public Function GenerateGerberStringLines(ByVal ppntOriginPoint As PointF, ByVal pstrText As String, ByVal pintStructID As Integer, ByVal pintStructureLeftExtent_X As Integer) As Single

        ' The first layer drives both the layer stored with the text and the draw-mode choice
        ' further down.
        Dim locLayerNum As Integer = Me._cEngineRef.StackupRef.FirstLayerNumber

        ' The extents start at values any real stroke replaces: right at 0 and left at 100000. For
        ' an empty string no lines are made, so the method returns 0 and the boundary flag is not
        ' raised.
        Dim sngTempImpTextExtent_Right As Single = 0.0
        Dim sngTempImpTextExtent_Left As Single = 100000.0

        Dim listMeasuringLine As New ArrayList
        Dim listTextLines As New ArrayList
        ' Font coordinates are scaled by text size over 25; a text size of 50 gives a factor of 2,
        ' so the font point (10, 20) becomes (20, 40).
        Dim sngTextSizeScaleFactor As Single = Me.CEngineRef.STYLE_SMA2_ImpedanceTextSize / 25.0F

        Dim charStringArray() As Char = pstrText.ToCharArray

        Dim charStringSize As New SizeF
        ' Only the height of this size is used, to centre the text vertically on the origin.
        charStringSize = Me.CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, Me.CEngineRef.STYLE_SMA2_ImpedanceTextSize, Me.CEngineRef.STYLE_SMA2_ImpedanceTextAdditionalCharSpacing)

        Dim sngCharOffsetX As Single = 0.0
        ' Count + 1 is read before this string is added, so with three strings already listed this
        ' one is numbered 4.
        Dim intNextGerberStringBufferNum As Integer = Me.CEngineRef.GerberStringList.Count + 1

        For intCharTxtNum As Integer = 0 To charStringArray.Length - 1

            Dim char_string As String = charStringArray(intCharTxtNum)

            listTextLines.Clear()
            listTextLines = Me.CEngineRef.CouponFont.Generate_Lines_For_Character(char_string)

            ' The advance grows linearly with the character index: with size 50 and extra spacing
            ' 5, the character at index 2 starts 110 to the right of the first.
            sngCharOffsetX = (Me.CEngineRef.STYLE_SMA2_ImpedanceTextSize + Me.CEngineRef.STYLE_SMA2_ImpedanceTextAdditionalCharSpacing) * intCharTxtNum

            For Each TxtLine As CGerberCharFontLine In listTextLines

                '1.Scale the position to the desired scale
                Dim sngStartPosX_Scaled As Single = TxtLine.StartPoint.X * sngTextSizeScaleFactor
                ' The scaled points are written back onto the line objects the font returned, and
                ' those same objects are updated again below and stored.
                Dim sngStartPosY_Scaled As Single = TxtLine.StartPoint.Y * sngTextSizeScaleFactor

                Dim sngEndPosX_Scaled As Single = TxtLine.EndPoint.X * sngTextSizeScaleFactor
                Dim sngEndPosY_Scaled As Single = TxtLine.EndPoint.Y * sngTextSizeScaleFactor

                TxtLine.StartPoint = New PointF(sngStartPosX_Scaled, sngStartPosY_Scaled)
                TxtLine.EndPoint = New PointF(sngEndPosX_Scaled, sngEndPosY_Scaled)

                '2. Adjust the position relative to the origin point
                Dim sngStartPosX_Final As Single = TxtLine.StartPoint.X + (ppntOriginPoint.X + Me.CEngineRef.STYLE_SMA2_ImpedanceTextOffset.X) + sngCharOffsetX
                ' Subtracting half the string height centres the text on origin Y plus offset Y;
                ' with a height of 40 the strokes span from 20 below to 20 above that line.
                Dim sngStartPosY_Final As Single = TxtLine.StartPoint.Y + (ppntOriginPoint.Y + Me.CEngineRef.STYLE_SMA2_ImpedanceTextOffset.Y) - charStringSize.Height / 2

                Dim sngEndPosX_Final As Single = TxtLine.EndPoint.X + (ppntOriginPoint.X + Me.CEngineRef.STYLE_SMA2_ImpedanceTextOffset.X) + sngCharOffsetX
                Dim sngEndPosY_Final As Single = TxtLine.EndPoint.Y + (ppntOriginPoint.Y + Me.CEngineRef.STYLE_SMA2_ImpedanceTextOffset.Y) - charStringSize.Height / 2

                TxtLine.StartPoint = New PointF(sngStartPosX_Final, sngStartPosY_Final)
                TxtLine.EndPoint = New PointF(sngEndPosX_Final, sngEndPosY_Final)

                ' Every stroke endpoint is tested, so the extents cover the full drawn width and
                ' not just line starts.
                If TxtLine.StartPoint.X >= sngTempImpTextExtent_Right Then sngTempImpTextExtent_Right = TxtLine.StartPoint.X
                If TxtLine.EndPoint.X >= sngTempImpTextExtent_Right Then sngTempImpTextExtent_Right = TxtLine.EndPoint.X
                If TxtLine.StartPoint.X <= sngTempImpTextExtent_Left Then sngTempImpTextExtent_Left = TxtLine.StartPoint.X
                If TxtLine.EndPoint.X <= sngTempImpTextExtent_Left Then sngTempImpTextExtent_Left = TxtLine.EndPoint.X

                listMeasuringLine.Add(TxtLine) 'NOTE: Line width is 0 since it will be using the Defined Aperture for stroke

            Next TxtLine

        Next intCharTxtNum

        ' The draw mode defaults to POSITIVE. A signal or mixed-as-signal layer keeps it POSITIVE,
        ' and a plane or mixed-as-plane layer switches it to NEGATIVE. The signal test runs first,
        ' so a layer that passes both tests is drawn positive, and any other layer type stays
        ' POSITIVE.
        Dim locDrawMode As MConstants_MISC.eTEXT_DRAW_MODE
        locDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        If Me._cEngineRef.IsSignalLayer(locLayerNum) = True OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(locLayerNum) = True Then
            locDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf Me._cEngineRef.IsPlaneLayer(locLayerNum) = True OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(locLayerNum) = True Then
            locDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If

        Dim locGerberStringObj As New CCouponGerberString(pstrText, intNextGerberStringBufferNum, pintStructID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT, listMeasuringLine, Me.CEngineRef.STYLE_SMA2_ImpedanceTextStrokeSize, locLayerNum, locDrawMode)
        ' The string is registered with the engine together with its lines, which is what makes
        ' the next call's Count + 1 move forward.
        Me.CEngineRef.AddGerberString_And_Lines(locGerberStringObj)

        ' These flags are only ever set to True here and never cleared, so once any text crosses a
        ' limit the flag stays raised. A left extent of 0 or less means a stroke touches or passes
        ' the coupon's left edge at X = 0.
        If sngTempImpTextExtent_Left <= 0 Then Me._blnImpTextOutOfCouponBoundary = True
        ' Reaching the structure's left extent exactly already counts as a collision, because the
        ' test is >=.
        If sngTempImpTextExtent_Right >= pintStructureLeftExtent_X Then Me._blnImpText_PadCollision = True

        Return sngTempImpTextExtent_Right

    End Function

    ''' <summary>
    ''' Reverses a string right to left
    ''' </summary>
    Public Function GenerateGerberStringLines_Reversed(ByVal ppntOriginPoint As PointF, ByVal pstrText As String, ByVal pintStructID As Integer, ByVal pintStructureLeftExtent_X As Integer) As Single

        ' Mirrored form of GenerateGerberStringLines for the last stackup layer. The character
        ' order is reversed and each glyph is flipped horizontally, so the whole string is
        ' mirrored left to right. Placement, extents, flags and the return value then work as in
        ' the first routine.
        Dim locLayerNum As Integer = Me._cEngineRef.StackupRef.LastLayerNumber

        Dim sngTempImpTextExtent_Right As Single = 0.0
        Dim sngTempImpTextExtent_Left As Single = 100000.0

        ' The reversed text is also the one handed to CCouponGerberString, so the stored string
        ' holds the characters in reversed order.
        pstrText = StringTools.CStringFunctions.Reverse(pstrText)

        Dim listMeasuringLine As New ArrayList
        Dim listTextLines As New ArrayList
        Dim sngTextSizeScaleFactor As Single = Me.CEngineRef.STYLE_SMA2_ImpedanceTextSize / 25.0F

        Dim charStringArray() As Char = pstrText.ToCharArray

        Dim charStringSize As New SizeF
        charStringSize = Me.CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, Me.CEngineRef.STYLE_SMA2_ImpedanceTextSize, Me.CEngineRef.STYLE_SMA2_ImpedanceTextAdditionalCharSpacing)

        Dim sngCharOffsetX As Single = 0.0
        Dim intNextGerberStringBufferNum As Integer = Me.CEngineRef.GerberStringList.Count + 1

        For intCharTxtNum As Integer = 0 To charStringArray.Length - 1

            Dim char_string As String = charStringArray(intCharTxtNum)

            listTextLines.Clear()
            listTextLines = Me.CEngineRef.CouponFont.Generate_Lines_For_Character(char_string)

            sngCharOffsetX = (Me.CEngineRef.STYLE_SMA2_ImpedanceTextSize + Me.CEngineRef.STYLE_SMA2_ImpedanceTextAdditionalCharSpacing) * intCharTxtNum

            For Each TxtLine As CGerberCharFontLine In listTextLines

                ' Each glyph is flipped as x becomes 24 - x, so x = 4 maps to 20 and x = 24 maps
                ' to 0, while Y is unchanged. Because Point holds integers, CInt rounds both
                ' coordinates to whole font units before scaling, with .5 going to the even
                ' neighbour.
                TxtLine.StartPoint = New Point(CInt(-TxtLine.StartPoint.X + 24.0F), CInt(TxtLine.StartPoint.Y))
                TxtLine.EndPoint = New Point(CInt(-TxtLine.EndPoint.X + 24.0F), CInt(TxtLine.EndPoint.Y))

                '1. Scale the position to the desired scale
                Dim sngStartPosX_Scaled As Single = TxtLine.StartPoint.X * sngTextSizeScaleFactor
                Dim sngStartPosY_Scaled As Single = TxtLine.StartPoint.Y * sngTextSizeScaleFactor

                Dim sngEndPosX_Scaled As Single = TxtLine.EndPoint.X * sngTextSizeScaleFactor
                Dim sngEndPosY_Scaled As Single = TxtLine.EndPoint.Y * sngTextSizeScaleFactor

                TxtLine.StartPoint = New PointF(sngStartPosX_Scaled, sngStartPosY_Scaled)
                TxtLine.EndPoint = New PointF(sngEndPosX_Scaled, sngEndPosY_Scaled)

                '2. Adjust the position relative to the origin point
                Dim sngStartPosX_Final As Single = TxtLine.StartPoint.X + (ppntOriginPoint.X + Me.CEngineRef.STYLE_SMA2_ImpedanceTextOffset.X) + sngCharOffsetX
                Dim sngStartPosY_Final As Single = TxtLine.StartPoint.Y + (ppntOriginPoint.Y + Me.CEngineRef.STYLE_SMA2_ImpedanceTextOffset.Y) - charStringSize.Height / 2

                Dim sngEndPosX_Final As Single = TxtLine.EndPoint.X + (ppntOriginPoint.X + Me.CEngineRef.STYLE_SMA2_ImpedanceTextOffset.X) + sngCharOffsetX
                Dim sngEndPosY_Final As Single = TxtLine.EndPoint.Y + (ppntOriginPoint.Y + Me.CEngineRef.STYLE_SMA2_ImpedanceTextOffset.Y) - charStringSize.Height / 2

                TxtLine.StartPoint = New PointF(sngStartPosX_Final, sngStartPosY_Final)
                TxtLine.EndPoint = New PointF(sngEndPosX_Final, sngEndPosY_Final)

                If TxtLine.StartPoint.X >= sngTempImpTextExtent_Right Then sngTempImpTextExtent_Right = TxtLine.StartPoint.X
                If TxtLine.EndPoint.X >= sngTempImpTextExtent_Right Then sngTempImpTextExtent_Right = TxtLine.EndPoint.X
                If TxtLine.StartPoint.X <= sngTempImpTextExtent_Left Then sngTempImpTextExtent_Left = TxtLine.StartPoint.X
                If TxtLine.EndPoint.X <= sngTempImpTextExtent_Left Then sngTempImpTextExtent_Left = TxtLine.EndPoint.X

                listMeasuringLine.Add(TxtLine) 'NOTE: Line width is 0 since it will be using the Defined Aperture for stroke

            Next TxtLine

        Next intCharTxtNum

        Dim locDrawMode As MConstants_MISC.eTEXT_DRAW_MODE
        locDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        If Me._cEngineRef.IsSignalLayer(locLayerNum) = True OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(locLayerNum) = True Then
            locDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf Me._cEngineRef.IsPlaneLayer(locLayerNum) = True OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(locLayerNum) = True Then
            locDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If

        Dim locGerberStringObj As New CCouponGerberString(pstrText, intNextGerberStringBufferNum, pintStructID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT, listMeasuringLine, Me.CEngineRef.STYLE_SMA2_ImpedanceTextStrokeSize, locLayerNum, locDrawMode)
        Me.CEngineRef.AddGerberString_And_Lines(locGerberStringObj)

        If sngTempImpTextExtent_Left <= 0 Then Me._blnImpTextOutOfCouponBoundary = True
        If sngTempImpTextExtent_Right >= pintStructureLeftExtent_X Then Me._blnImpText_PadCollision = True

        Return sngTempImpTextExtent_Right

    End Function

    ''' <summary>
    ''' Places arrow text on a layer the caller chooses, stores it as IMPEDANCE_TEXT_ARROW and
    ''' returns nothing. X is measured from the shifted origin without the style's
    ''' ImpedanceTextOffset.X, while the Y offset and vertical centring match the other routines.
    ''' </summary>
    Public Sub GenerateGerberStringLines_ArrowSymbol(ByVal ppntOriginPoint As PointF, ByVal pstrText As String, ByVal pintStructID As Integer, ByVal psngStructureLeftExtent_X As Single, ByVal pintLayerNum As Integer)

        Dim sngTempImpTextExtent_Right As Single = 0.0
        Dim sngTempImpTextExtent_Left As Single = 100000.0

        Dim listMeasuringLine As New ArrayList
        Dim listTextLines As New ArrayList
        Dim sngTextSizeScaleFactor As Single = Me.CEngineRef.STYLE_SMA2_ImpedanceTextSize / 25.0F

        Dim charStringArray() As Char = pstrText.ToCharArray

        Dim charStringSize As New SizeF
        charStringSize = Me.CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, Me.CEngineRef.STYLE_SMA2_ImpedanceTextSize, Me.CEngineRef.STYLE_SMA2_ImpedanceTextAdditionalCharSpacing)

        Dim sngCharOffsetX As Single = 0.0
        Dim intNextGerberStringBufferNum As Integer = Me.CEngineRef.GerberStringList.Count + 1

        'NOTE: Add half the impedance text height to move the origin (since it is centered around origin point)
        ppntOriginPoint.X = ppntOriginPoint.X + (Me.CEngineRef.STYLE_SMA2_ImpedanceTextSize / 2.0F)

        ' ppntOriginPoint is a PointF passed ByVal, so the half-size shift applies only inside
        ' this call; with a text size of 50, every character moves 25 to the right.
        For intCharTxtNum As Integer = 0 To charStringArray.Length - 1

            Dim char_string As String = charStringArray(intCharTxtNum)

            listTextLines.Clear()
            listTextLines = Me.CEngineRef.CouponFont.Generate_Lines_For_Character(char_string)

            sngCharOffsetX = (Me.CEngineRef.STYLE_SMA2_ImpedanceTextSize + Me.CEngineRef.STYLE_SMA2_ImpedanceTextAdditionalCharSpacing) * intCharTxtNum

            For Each TxtLine As CGerberCharFontLine In listTextLines

                '1. Scale the position to the desired scale
                Dim sngStartPosX_Scaled As Single = TxtLine.StartPoint.X * sngTextSizeScaleFactor
                Dim sngStartPosY_Scaled As Single = TxtLine.StartPoint.Y * sngTextSizeScaleFactor

                Dim sngEndPosX_Scaled As Single = TxtLine.EndPoint.X * sngTextSizeScaleFactor
                Dim sngEndPosY_Scaled As Single = TxtLine.EndPoint.Y * sngTextSizeScaleFactor

                TxtLine.StartPoint = New PointF(sngStartPosX_Scaled, sngStartPosY_Scaled)
                TxtLine.EndPoint = New PointF(sngEndPosX_Scaled, sngEndPosY_Scaled)

                '2. Adjust the position relative to the origin point
                Dim sngStartPosX_Final As Single = TxtLine.StartPoint.X + ppntOriginPoint.X + sngCharOffsetX
                Dim sngStartPosY_Final As Single = TxtLine.StartPoint.Y + (ppntOriginPoint.Y + Me.CEngineRef.STYLE_SMA2_ImpedanceTextOffset.Y) - charStringSize.Height / 2

                Dim sngEndPosX_Final As Single = TxtLine.EndPoint.X + ppntOriginPoint.X + sngCharOffsetX
                Dim sngEndPosY_Final As Single = TxtLine.EndPoint.Y + (ppntOriginPoint.Y + Me.CEngineRef.STYLE_SMA2_ImpedanceTextOffset.Y) - charStringSize.Height / 2

                TxtLine.StartPoint = New PointF(sngStartPosX_Final, sngStartPosY_Final)
                TxtLine.EndPoint = New PointF(sngEndPosX_Final, sngEndPosY_Final)

                If TxtLine.StartPoint.X >= sngTempImpTextExtent_Right Then sngTempImpTextExtent_Right = TxtLine.StartPoint.X
                If TxtLine.EndPoint.X >= sngTempImpTextExtent_Right Then sngTempImpTextExtent_Right = TxtLine.EndPoint.X
                If TxtLine.StartPoint.X <= sngTempImpTextExtent_Left Then sngTempImpTextExtent_Left = TxtLine.StartPoint.X
                If TxtLine.EndPoint.X <= sngTempImpTextExtent_Left Then sngTempImpTextExtent_Left = TxtLine.EndPoint.X

                listMeasuringLine.Add(TxtLine) 'NOTE: Line width is 0 since it will be using the Defined Aperture for stroke

            Next TxtLine

        Next intCharTxtNum

        Dim locDrawMode As MConstants_MISC.eTEXT_DRAW_MODE
        locDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ' The draw mode here follows pintLayerNum, not a fixed first or last layer.
        If Me._cEngineRef.IsSignalLayer(pintLayerNum) = True OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(pintLayerNum) = True Then
            locDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf Me._cEngineRef.IsPlaneLayer(pintLayerNum) = True OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(pintLayerNum) = True Then
            locDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If

        Dim locGerberStringObj As New CCouponGerberString(pstrText, intNextGerberStringBufferNum, pintStructID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT_ARROW, listMeasuringLine, Me.CEngineRef.STYLE_SMA2_ImpedanceTextStrokeSize, pintLayerNum, locDrawMode)
        Me.CEngineRef.AddGerberString_And_Lines(locGerberStringObj)

        If sngTempImpTextExtent_Left <= 0 Then Me._blnImpTextOutOfCouponBoundary = True
        ' The collision limit arrives as a Single here, so fractional pad positions are compared
        ' without truncation.
        If sngTempImpTextExtent_Right >= psngStructureLeftExtent_X Then Me._blnImpText_PadCollision = True

    End Sub

    ''' <summary>
    ''' Builds a label of the form "L&lt;layer&gt;:", padded impedance and "Ω", then " (W1=… [S1=…]
    ''' [O1=…])", then an optional tolerance. For example, layer 3, 50 Ω, a differential pair with
    ''' W1 4.5 and S1 6, and tolerance off give "L3:  50Ω (W1=4.5 S1=6)".
    ''' </summary>
    Friend Function GenerateImpedanceString(ByRef intStructureIndex As Integer, ByVal intStructLayerNum As Integer) As String

        ' intStructureIndex is a zero-based position in StructuresUsedList; it is passed ByRef but
        ' this method never changes it.
        Dim locStructType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStructureIndex).Structure_MainType

        Dim sngImpedanceValue As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStructureIndex).TargetImpedance
        Dim sngW1_Value As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStructureIndex).Structure_W1
        Dim sngS1_Value As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStructureIndex).Structure_S1
        Dim sngO1_Value As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStructureIndex).Structure_O1
        Dim sngImpedanceTolerance As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStructureIndex).TargetTolerance

        Dim bldImpedanceText As New System.Text.StringBuilder(String.Empty)
        bldImpedanceText.Append("L")
        ' Both branches append the same thing, so any layer number, including a negative one,
        ' gives the number followed by a colon.
        If intStructLayerNum < 10 Then
            bldImpedanceText.Append(intStructLayerNum & ":")
        ElseIf intStructLayerNum >= 10 Then
            bldImpedanceText.Append(intStructLayerNum & ":")
        End If

        ' The leading spaces (three, two or one for values below 10, from 10 up to 100, and 100 or
        ' more) keep the Ω sign in the same column. This works because the stroke routines advance
        ' every character by the same width. A NaN value matches no branch, leaving only the layer
        ' prefix and any tolerance.
        If sngImpedanceValue < 10.0 Then
            bldImpedanceText.Append("   " & sngImpedanceValue.ToString & "Ω")
            bldImpedanceText.Append(" (")

            'W1
            bldImpedanceText.Append("W1=" & Format$(sngW1_Value, "##0.##"))

            'S1
            If CStructuresMain.IsTypeAnyDifferential(locStructType) = True Then bldImpedanceText.Append(" S1=" & Format$(sngS1_Value, "##0.##"))

            'O1
            If CStructuresMain.IsTypeAnyOffset(locStructType) Then
                ' The "##0.##" format shows at most two decimals and at least one integer digit:
                ' 4.567 gives "4.57", 0.5 gives "0.5" and 5 gives "5". S1 is added only for
                ' differential types and O1 only for offset types.
                bldImpedanceText.Append(" O1=" & Format$(sngO1_Value, "##0.##"))
            End If

            bldImpedanceText.Append(")")

        ElseIf sngImpedanceValue >= 10.0 AndAlso sngImpedanceValue < 100.0 Then
            bldImpedanceText.Append("  " & sngImpedanceValue.ToString & "Ω")
            bldImpedanceText.Append(" (")

            'W1
            bldImpedanceText.Append("W1=" & Format$(sngW1_Value, "##0.##"))

            'S1
            If CStructuresMain.IsTypeAnyDifferential(locStructType) = True Then bldImpedanceText.Append(" S1=" & Format$(sngS1_Value, "##0.##"))

            'O1
            If CStructuresMain.IsTypeAnyOffset(locStructType) Then
                bldImpedanceText.Append(" O1=" & Format$(sngO1_Value, "##0.##"))
            End If

            bldImpedanceText.Append(")")

        ElseIf sngImpedanceValue >= 100.0 Then
            bldImpedanceText.Append(" " & sngImpedanceValue.ToString & "Ω")
            bldImpedanceText.Append(" (")

            'W1
            bldImpedanceText.Append("W1=" & Format$(sngW1_Value, "##0.##"))

            'S1
            If CStructuresMain.IsTypeAnyDifferential(locStructType) = True Then bldImpedanceText.Append(" S1=" & Format$(sngS1_Value, "##0.##"))

            'O1
            If CStructuresMain.IsTypeAnyOffset(locStructType) Then
                bldImpedanceText.Append(" O1=" & Format$(sngO1_Value, "##0.##"))
            End If

            bldImpedanceText.Append(")")

        End If

        ' The tolerance uses the default Single-to-string conversion, so 10 gives " Tol:10%" and
        ' 7.5 gives " Tol:7.5%".
        If Me._cEngineRef.DisplayImpedanceTolerance = True Then bldImpedanceText.Append(" " & "Tol:" & sngImpedanceTolerance & "%")

        Return bldImpedanceText.ToString

    End Function

    Private Function Get_DrillHole_StartEnd_Layer() As MConstants_MISC.structHOLELAYER_DATA

        Dim locHoleLayerData As MConstants_MISC.structHOLELAYER_DATA
        Dim intLayerNum As Integer = Me._cEngineRef.StackupRef.LayersList(0).LayerNumber

        ' Both ends start at the first listed layer, so a single-layer stackup gives the same
        ' start and end.
        locHoleLayerData.StartLayer = intLayerNum
        locHoleLayerData.EndLayer = intLayerNum

        If Me.CEngineRef.StackupRef.LayersList.Count > 0 Then
            ' The hole spans from the first to the last entry in LayersList by list position; with
            ' layers numbered 1 to 8 in order this gives 1 and 8.
            locHoleLayerData.StartLayer = Me.CEngineRef.StackupRef.LayersList(0).LayerNumber
            locHoleLayerData.EndLayer = Me.CEngineRef.StackupRef.LayersList(Me.CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
        End If

        Return locHoleLayerData

    End Function

    ''' <summary>
    ''' Traces the rectangle (0,0) → (W,0) → (W,H) → (0,H) → (0,0), each segment starting where the
    ''' previous one ended, so the outline is closed. It reads CouponSize, so the size has to be set
    ''' first for the outline to match the current coupon.
    ''' </summary>
    Private Sub Generate_Coupon_Outline()

        'Coupon Outline, Left
        Me.CEngineRef.AddCouponOutline(New PointF(0.0, 0.0), New PointF(Me.CEngineRef.CouponSize.Width, 0.0))

        'Coupon Outline, Top
        Me.CEngineRef.AddCouponOutline(New PointF(Me.CEngineRef.CouponSize.Width, 0.0), New PointF(Me.CEngineRef.CouponSize.Width, Me.CEngineRef.CouponSize.Height))

        'Coupon Outline, Right
        Me.CEngineRef.AddCouponOutline(New PointF(Me.CEngineRef.CouponSize.Width, Me.CEngineRef.CouponSize.Height), New PointF(0.0, Me.CEngineRef.CouponSize.Height))

        'Coupon Outline, Bottom
        Me.CEngineRef.AddCouponOutline(New PointF(0.0, Me.CEngineRef.CouponSize.Height), New PointF(0.0, 0.0))

    End Sub

#End Region

#Region " Auto-Width "

    Public Function Get_AutoWidth_Size() As Single
        ' The span is the last structure's Y extent plus the first structure's Y offset; 800 and
        ' 100 give 900.
        Return _sngLastStructureYExtent + Me.CEngineRef.STYLE_SMA2_FirstStructureOffset.Y

    End Function

#End Region

#Region " Generate Coupon Size "

    Private Sub Generate_CouponSize()

        ' The auto size is computed in both branches but is used only when auto width is on.
        Dim locAutoWidthSize As Single = Get_AutoWidth_Size()

        If Me.CEngineRef.STYLE_SMA2_Coupon_AutoWidth = False Then

            ' SizeF takes the coupon length as its Width and the coupon width as its Height.
            Me.CEngineRef.CouponSize = New SizeF(Me.CEngineRef.STYLE_SMA2_Coupon_Length, Me.CEngineRef.STYLE_SMA2_Coupon_Width)

            '--- Coupon Width Check
            If Me._sngStructureRight_Extent > Me.CEngineRef.STYLE_SMA2_Coupon_Length Then
                ' Unlike the text flags, this flag is both set and cleared on every call, so it
                ' always reflects the latest sizing.
                Me._blnCouponTooShort = True
            Else
                Me._blnCouponTooShort = False
            End If

        ElseIf Me.CEngineRef.STYLE_SMA2_Coupon_AutoWidth = True Then

            Me.CEngineRef.STYLE_SMA2_Coupon_Length = Me.CEngineRef.STYLE_SMA2_Coupon_Length
            ' Auto width overwrites the stored width setting with the computed span, so a later
            ' switch back to fixed width uses this value unless it is set again.
            Me.CEngineRef.STYLE_SMA2_Coupon_Width = locAutoWidthSize
            ' CouponSize.Width holds the length here as well, so the too-short check below
            ' compares the structure extent against the coupon length in both branches.
            Me.CEngineRef.CouponSize = New SizeF(Me.CEngineRef.STYLE_SMA2_Coupon_Length, Me.CEngineRef.STYLE_SMA2_Coupon_Width)

            '--- Coupon Width Check
            If Me._sngStructureRight_Extent > Me.CEngineRef.CouponSize.Width Then
                Me._blnCouponTooShort = True
            Else
                Me._blnCouponTooShort = False
            End If

        End If

    End Sub

#End Region

#Region " Error Checking "

    ''' <summary>
    ''' Units per inch of the engine's current units, the engine's own table.
    ''' </summary>
    Private Function GetUnitsConversionFactor() As Single
        Return Me.CEngineRef.GetCurrentUnitsConversionFactor()
    End Function

    ''' <summary>
    ''' Clears the shared collection, then adds one error and solution pair per raised flag, in the
    ''' fixed display order. The same collection instance is returned each time, so a reference kept
    ''' from an earlier call has its contents replaced.
    ''' </summary>
    Public Function CheckForErrors() As CCouponError_Collection

        Me._ErrorColl.Clear()

        '--- Note: This is the order in which the errors will be displayed

        If Me._blnCouponTooShort = True Then
            ' Both the error text and the suggested solution come from the string resource by key,
            ' so their wording is set there.
            Dim cerrTooShort As New CCouponError(Me._locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), Me._locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
            Me._ErrorColl.Add(cerrTooShort)
        End If

        If Me._blnImpTextOutOfCouponBoundary = True Then
            Dim cerrImpTextOutOfBoundary As New CCouponError(Me._locErrorStringResource.GetString("STR_ERR_002_IMP_TEXT_OUT_OF_COUPON_BOUNDARY"), Me._locErrorStringResource.GetString("STR_SOL_002_IMP_TEXT_OUT_OF_COUPON_BOUNDARY"))
            Me._ErrorColl.Add(cerrImpTextOutOfBoundary)
        End If

        If Me._blnImpText_PadCollision = True Then
            Dim cerrImpText_PadCollision As New CCouponError(Me._locErrorStringResource.GetString("STR_ERR_003_IMP_TEXT_PAD_COLLISION"), Me._locErrorStringResource.GetString("STR_SOL_003_IMP_TEXT_PAD_COLLISION"))
            Me._ErrorColl.Add(cerrImpText_PadCollision)
        End If

        If Me._blnCopWaveguideSmallerThanHole = True Then
            Dim cerCopWaveGuideSmallerThanHole As New CCouponError(Me._locErrorStringResource.GetString("STR_ERR_004_WAVEGUIDE_WIDTH_MUST_BE_LARGER_COPLANAR_HOLE"), Me._locErrorStringResource.GetString("STR_SOL_004_WAVEGUIDE_WIDTH_MUST_BE_LARGER_COPLANAR_HOLE"))
            Me._ErrorColl.Add(cerCopWaveGuideSmallerThanHole)
        End If

        If Me._blnViaHolesLargerThanSignalPads = True Then
            Dim cerrViasSmallerThanSignalPads As New CCouponError(Me._locErrorStringResource.GetString("STR_ERR_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"), Me._locErrorStringResource.GetString("STR_SOL_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"))
            Me._ErrorColl.Add(cerrViasSmallerThanSignalPads)
        End If

        If Me._blnViaHolesLargerThanGroundPads = True Then
            Dim cerrViasSmallerThanGroundPads As New CCouponError(Me._locErrorStringResource.GetString("STR_ERR_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"), Me._locErrorStringResource.GetString("STR_SOL_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"))
            Me._ErrorColl.Add(cerrViasSmallerThanGroundPads)
        End If

        Return Me._ErrorColl

    End Function
    ''' <summary>
    ''' Returns a list of the structures that were not generated and the reason why
    ''' </summary>
    Public Function GetListOfIncompatibleStructures() As List(Of CUnGeneratedStructure)

        ' Every coplanar-strip structure is listed with its index in StructuresUsedList, its ID,
        ' name, first signal layer and the unsupported-for-style reason, and other types are left
        ' out. An empty structure list gives an empty result.
        Dim listOfUnGeneratedStructures As New List(Of CUnGeneratedStructure)

        For intIndex As Integer = 0 To Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1

            Dim cstructure As CStructure = Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intIndex)

            'NOTE: No coplanar structures allowed
            If CStructuresMain.IsTypeAnyCoplanarStrips(cstructure.Structure_MainType) = True Then
                listOfUnGeneratedStructures.Add(New CUnGeneratedStructure(intIndex, cstructure.Structure_ID, cstructure.Structure_Name, cstructure.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.StructureUnsupportedForStyle))
            End If
        Next intIndex

        Return listOfUnGeneratedStructures
    End Function
#End Region

End Class
