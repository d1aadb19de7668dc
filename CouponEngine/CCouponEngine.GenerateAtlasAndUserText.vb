' Builds loss-measurement coupon styles and places the user's coupon text on the outer layers of
' the stackup. Each style generator first sorts the structures by layer and then, only when loss
' coupons are enabled, hands off to that style's own engine. The two text generators share one
' path: they turn each character into scaled font strokes, shift them to a global position, choose
' a positive or negative draw mode from the layer type and coupon style, and register the
' resulting Gerber string. The remaining helpers report the drill span of the stackup and reset
' structure parameters.
Option Explicit On
Imports System.Drawing

Partial Public Class CCouponEngine

    'Is a coupon for loss determination?

    Public Sub Generate_STYLE_ATLAS_DELTA_L3()

        ' The sort runs even when loss coupons are disabled, so structures are always left in
        ' layer order after this call.
        Shell_Sort_Structures_By_Layer()

        If _blnLossCouponsEnabled Then
            ' The coplanar and mixed-layer check runs before the style engine so that it works on
            ' the layer-sorted structures.
            CheckForCoplanarStrips_And_MixedLayers_OtherStyles()
            _StyleEngine_ATLAS_DELTA_L3.Generate()
        End If

    End Sub

    Public Sub Generate_STYLE_ATLAS_DELTA_L4_FINAL()

        Shell_Sort_Structures_By_Layer()

        ' Unlike the L3 and SPP generators, this style skips the coplanar and mixed-layer check.
        If _blnLossCouponsEnabled Then
            _StyleEngine_ATLAS_DELTA_L4_FINAL.Generate()
        End If

    End Sub

    Public Sub Generate_STYLE_ATLAS_SPP()

        Shell_Sort_Structures_By_Layer()

        If _blnLossCouponsEnabled Then
            CheckForCoplanarStrips_And_MixedLayers_OtherStyles()
            ' Only the non-inline mode reaches the SPP style engine.
            If STYLE_ATLAS_SPP_Mode_Inline = False Then
                _StyleEngine_ATLAS_SPP.Generate()
            Else
                MsgBox("To Be Implemented!")
            End If
        End If

    End Sub

    Public Function GetGerberStringSize_UserDefinedText() As SizeF

        ' The size is measured from the text as entered; the bottom-layer generator measures its
        ' reversed copy instead.
        Dim TextAsString As String = UserCouponText.ToString

        Return CouponFont.Get_Gerber_String_Size(TextAsString, UserCouponTextSize, UserCouponTextAdditionalCharacterSpacing)

    End Function

    Public Sub Generate_User_Defined_Text_Top_Layer(ppntOrigin As PointF, Optional pintStructureIndex As Integer = -1)

        Dim TextAsString As String = UserCouponText.ToString

        Dim GerberStringSize As SizeF = GetGerberStringSize_UserDefinedText()
        Dim LineListAll As New ArrayList
        Dim LineListOneCharacter As New ArrayList
        Dim CharAsString As String
        Dim CompleteCharacterWidth As Single = 0
        Dim CharArray() As Char

        ' Together with the Height/2 subtraction applied to each stroke, this moves the text down
        ' by one and a half text heights. For example, with a height of 10 and origin Y of 100, Y
        ' becomes 90 here, and each stroke then gets 90 - 5 = 85 added.
        ppntOrigin.Y = ppntOrigin.Y - GerberStringSize.Height
        Dim intLayerNumber As Integer = StackupRef.FirstLayerNumber

        CharArray = TextAsString.ToCharArray
        ' Font strokes are defined on a grid of _intCHARACTER_RESOLUTION units, so multiplying by
        ' this ratio scales a glyph to UserCouponTextSize.
        Dim sngSizeMultiplier = UserCouponTextSize / MConstants_MISC._intCHARACTER_RESOLUTION
        Dim sngSingleCharOffset As Single = 0
        ' Computed before this string is added, so it is the 1-based position the new string will
        ' take in GerberStringList.
        Dim l_intCouponOptionString1_GerberStringOrder As Integer = GerberStringList.Count + 1
        For intChar As Integer = 0 To CharArray.Length - 1
            CharAsString = CharArray(intChar)
            LineListOneCharacter.Clear()
            LineListOneCharacter = CouponFont.Generate_Lines_For_Character(CharAsString)

            ' Characters sit at a fixed pitch of size plus extra spacing. For example, with size
            ' 50 and spacing 10, the third character (index 2) starts 120 units to the right of
            ' the origin.
            sngSingleCharOffset = (UserCouponTextSize + UserCouponTextAdditionalCharacterSpacing) * intChar
            For Each l_CouponFontLine As CGerberCharFontLine In LineListOneCharacter

                Dim l_sngStartPoint_X As Single = l_CouponFontLine.StartPoint.X * sngSizeMultiplier
                Dim l_sngStartPoint_Y As Single = l_CouponFontLine.StartPoint.Y * sngSizeMultiplier
                Dim l_sngEndPoint_X As Single = l_CouponFontLine.EndPoint.X * sngSizeMultiplier
                Dim l_sngEndPoint_Y As Single = l_CouponFontLine.EndPoint.Y * sngSizeMultiplier

                ' The stroke object is rewritten in place, first scaled to text size and then
                ' translated into global coordinates below.
                l_CouponFontLine.StartPoint = New PointF(l_sngStartPoint_X, l_sngStartPoint_Y)
                l_CouponFontLine.EndPoint = New PointF(l_sngEndPoint_X, l_sngEndPoint_Y)

                Dim l_sngGlobalOffset_StartPoint_X As Single = l_CouponFontLine.StartPoint.X + ppntOrigin.X + sngSingleCharOffset
                Dim l_sngGlobalOffset_StartPoint_Y As Single = l_CouponFontLine.StartPoint.Y + ppntOrigin.Y - GerberStringSize.Height / 2
                Dim l_sngGlobalOffset_EndPoint_X As Single = l_CouponFontLine.EndPoint.X + ppntOrigin.X + sngSingleCharOffset
                Dim l_sngGlobalOffset_EndPoint_Y As Single = l_CouponFontLine.EndPoint.Y + ppntOrigin.Y - GerberStringSize.Height / 2
                l_CouponFontLine.StartPoint = New PointF(l_sngGlobalOffset_StartPoint_X, l_sngGlobalOffset_StartPoint_Y)
                l_CouponFontLine.EndPoint = New PointF(l_sngGlobalOffset_EndPoint_X, l_sngGlobalOffset_EndPoint_Y)

                LineListAll.Add(l_CouponFontLine)
            Next

        Next

        ' POSITIVE is the fallback for any layer or style combination that matches none of the
        ' branches below.
        Dim l_enumDrawMode As MConstants_MISC.eTEXT_DRAW_MODE = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE

        ' For STYLE1M on a mixed layer, the mode depends on the structure given by
        ' pintStructureIndex. A signal layer of that structure draws positive, its reference plane
        ' draws negative, and anything else draws positive.
        If Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE1M Then
            If IsSignalLayer(intLayerNumber) Then
                l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
            ElseIf IsMixedlayer(intLayerNumber) Then
                If LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) Then
                    l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
                ElseIf LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) Then
                    l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
                Else
                    l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
                End If
            End If
        ElseIf Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then
            If IsSignalLayer(intLayerNumber) Then
                l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
            ElseIf IsMixedlayer(intLayerNumber) Then
                l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
            End If

        Else

            ' For the other styles, a mixed layer follows the way it is processed, as signal or as
            ' plane, and a pure plane layer draws negative.
            If IsSignalLayer(intLayerNumber) OrElse IsMixedLayerProcessedAsSignal(intLayerNumber) Then
                l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
            ElseIf IsPlaneLayer(intLayerNumber) OrElse IsMixedLayerProcessedAsPlane(intLayerNumber) Then
                l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
            End If

        End If

        ' Every stroke of every character goes into one Gerber string of type USER_TEXT on the
        ' first layer, drawn with UserCouponTextStrokeSize.
        Dim l_GerberString As New CCouponGerberString(TextAsString, l_intCouponOptionString1_GerberStringOrder, 0, MConstants_MISC.eTEXTTYPE.USER_TEXT, LineListAll, UserCouponTextStrokeSize, intLayerNumber, l_enumDrawMode)
        AddGerberString_And_Lines(l_GerberString)

    End Sub

    Public Sub Generate_User_Defined_Text_Bottom_Layer(ppntOrigin As PointF, Optional pintStructureIndex As Integer = -1)

        Dim TextAsString As String = UserCouponText.ToString
        ' Reversing the character order, combined with mirroring each glyph below, makes the text
        ' read correctly when the bottom layer is viewed from underneath.
        TextAsString = StringTools.CStringFunctions.Reverse(TextAsString)
        Dim LineListAll As New ArrayList
        Dim LineListOneCharacter As New ArrayList
        Dim CharAsString As String
        Dim CompleteCharacterWidth As Single = 0
        Dim CharArray() As Char

        ' The size is measured on the reversed text because that is the string that gets laid out.
        Dim GerberStringSize As SizeF = CouponFont.Get_Gerber_String_Size(TextAsString, UserCouponTextSize, UserCouponTextAdditionalCharacterSpacing)
        ppntOrigin.Y = ppntOrigin.Y - GerberStringSize.Height
        ' Bottom-layer text goes on the stackup's last layer, while the top-layer text uses the
        ' first.
        Dim intLayerNumber As Integer = StackupRef.LastLayerNumber
        CharArray = TextAsString.ToCharArray
        Dim sngSizeMultiplier = UserCouponTextSize / MConstants_MISC._intCHARACTER_RESOLUTION
        Dim sngSingleCharOffset As Single = 0
        Dim l_intCouponOptionString1_GerberStringOrder As Integer = GerberStringList.Count + 1

        For intChar As Integer = 0 To CharArray.Length - 1
            CharAsString = CharArray(intChar)
            LineListOneCharacter.Clear()
            LineListOneCharacter = CouponFont.Generate_Lines_For_Character(CharAsString)

            sngSingleCharOffset = (UserCouponTextSize + UserCouponTextAdditionalCharacterSpacing) * intChar
            For Each l_CouponFontLine As CGerberCharFontLine In LineListOneCharacter
                ' Each glyph is mirrored horizontally in font units, as X becomes 24 - X, before
                ' scaling, so a stroke at X = 4 moves to X = 20.
                l_CouponFontLine.StartPoint = New System.Drawing.Point(-l_CouponFontLine.StartPoint.X + 24, l_CouponFontLine.StartPoint.Y)
                l_CouponFontLine.EndPoint = New System.Drawing.Point(-l_CouponFontLine.EndPoint.X + 24, l_CouponFontLine.EndPoint.Y)

                Dim l_sngStartPoint_X As Single = l_CouponFontLine.StartPoint.X * sngSizeMultiplier
                Dim l_sngStartPoint_Y As Single = l_CouponFontLine.StartPoint.Y * sngSizeMultiplier
                Dim l_sngEndPoint_X As Single = l_CouponFontLine.EndPoint.X * sngSizeMultiplier
                Dim l_sngEndPoint_Y As Single = l_CouponFontLine.EndPoint.Y * sngSizeMultiplier

                l_CouponFontLine.StartPoint = New PointF(l_sngStartPoint_X, l_sngStartPoint_Y)
                l_CouponFontLine.EndPoint = New PointF(l_sngEndPoint_X, l_sngEndPoint_Y)

                Dim l_sngGlobalOffset_StartPoint_X As Single = l_CouponFontLine.StartPoint.X + ppntOrigin.X + sngSingleCharOffset
                Dim l_sngGlobalOffset_StartPoint_Y As Single = l_CouponFontLine.StartPoint.Y + ppntOrigin.Y - GerberStringSize.Height / 2
                Dim l_sngGlobalOffset_EndPoint_X As Single = l_CouponFontLine.EndPoint.X + ppntOrigin.X + sngSingleCharOffset
                Dim l_sngGlobalOffset_EndPoint_Y As Single = l_CouponFontLine.EndPoint.Y + ppntOrigin.Y - GerberStringSize.Height / 2
                l_CouponFontLine.StartPoint = New PointF(l_sngGlobalOffset_StartPoint_X, l_sngGlobalOffset_StartPoint_Y)
                l_CouponFontLine.EndPoint = New PointF(l_sngGlobalOffset_EndPoint_X, l_sngGlobalOffset_EndPoint_Y)

                LineListAll.Add(l_CouponFontLine)
            Next

        Next

        Dim l_enumDrawMode As MConstants_MISC.eTEXT_DRAW_MODE = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE

        If Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE1M Then
            If IsSignalLayer(intLayerNumber) Then
                l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
            ElseIf IsMixedlayer(intLayerNumber) Then
                ' Unlike the top-layer version, the signal-layer test searches all structures and
                ' ignores pintStructureIndex; only the reference-plane test uses that index.
                If LayerIsStructureSignalLayer_SearchAll(intLayerNumber) Then
                    l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
                ElseIf LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) Then
                    l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
                Else
                    l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
                End If
            End If
        ElseIf Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then
            If IsSignalLayer(intLayerNumber) Then
                l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
            ElseIf IsMixedlayer(intLayerNumber) Then
                l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
            End If
        Else
            If IsSignalLayer(intLayerNumber) OrElse IsMixedLayerProcessedAsSignal(intLayerNumber) Then
                l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
            ElseIf IsPlaneLayer(intLayerNumber) OrElse IsMixedLayerProcessedAsPlane(intLayerNumber) Then
                l_enumDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
            End If
        End If

        Dim l_GerberString As New CCouponGerberString(TextAsString, l_intCouponOptionString1_GerberStringOrder, 0, MConstants_MISC.eTEXTTYPE.USER_TEXT, LineListAll, UserCouponTextStrokeSize, intLayerNumber, l_enumDrawMode)
        AddGerberString_And_Lines(l_GerberString)

    End Sub

    Public Function Get_DrillHole_StartEnd_Layer() As MConstants_MISC.structHOLELAYER_DATA

        ' If the stackup has no layers, the hole spans layer 1 to layer 1.
        Dim l_HoleLayerData As MConstants_MISC.structHOLELAYER_DATA
        l_HoleLayerData.StartLayer = 1
        l_HoleLayerData.EndLayer = 1

        If StackupRef.LayersList.Count > 0 Then
            ' With any layers present, the drill runs from the first to the last layer, through
            ' the whole stackup.
            l_HoleLayerData.StartLayer = StackupRef.FirstLayerNumber
            l_HoleLayerData.EndLayer = StackupRef.LastLayerNumber
        End If

        Return l_HoleLayerData

    End Function

    Public Sub SetDefaultStructureParameters()

        ' Resetting uses the engine's current Units, so the defaults come out in whatever unit
        ' system is active at the time of the call.
        _impStructuresRef.ResetAllStructureParameters(Units)

    End Sub

End Class
