Imports System.Drawing

Imports Metrics
Imports ApplicationSettings


Partial Public Class CCouponEngine


#Region " Public Methods "
    ''' <summary>
    ''' A simple overload of a Draw procedures for all the Gerber strings on the coupon. TRANSPARENCY DRAW MODE IS ALSO SUPPORTED (layers that are not seen on the screen are not drawn) !!!
    ''' </summary>
    ''' <param name="a_CurrentLayerOnView"></param>
    ''' <param name="a_gfx"></param>
    Public Sub DrawGerberStrings(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        'If the Transparency mode is NOT active, then just draw the pads in random order
        If Me.TransparancyDrawMode = False Then
            ' Without transparency, only strings on the viewed layer are drawn, in list order. The
            ' engine passes itself and its text render mode so each string can use the engine's
            ' settings while drawing.
            For Each l_GerberString In Me.GerberStringList

                'Check if the Pad is on the current visased layer
                If l_GerberString.Layer <> a_CurrentLayerOnView Then Continue For

                'Draw the Pad by giving up my property - THIS object
                l_GerberString.Draw(a_gfx, Me, Me.Text_RenderMode)
            Next

        Else

            'Transparency mode is active then sort the pads from the top layer to the bottom. Just loop from the top of the stack to the bottom and filter the pads on that specified layer !!!
            For l_layer As Integer = Me.NumberOfLayers To 1 Step -1
                ' Transparency mode paints layer NumberOfLayers first and layer 1 last, and later
                ' GDI+ fills cover earlier ones, so lower-numbered layers end up on top. Strings
                ' whose Layer lies outside 1 to NumberOfLayers match no pass and are never drawn
                ' in this mode, even on the viewed layer. The cost is NumberOfLayers times the
                ' list count.
                For i As Integer = 0 To Me.GerberStringList.Count - 1

                    'Check if the Pad is on the curretnly sorted layer
                    If Me.GerberStringList(i).Layer <> l_layer Then Continue For

                    'Check if the Pad is on the current visased layer
                    If Me.GerberStringList(i).Layer = a_CurrentLayerOnView Then

                        'If the Pad is on the currently seen layer, then draw it with normal color
                        Me.GerberStringList(i).Draw(a_gfx, Me, Me.Text_RenderMode)

                    Else

                        'If the pad is NOT on the current seen layer, then draw it with a transparent color
                        If Me.IsSignalLayer(Me.GerberStringList(i).Layer) OrElse Me.IsMixedLayerProcessedAsSignal(Me.GerberStringList(i).Layer) Then

                            ' Hidden signal layers, and mixed layers processed as signal, use
                            ' three fixed colors at alpha 100 out of 255, one each for traces,
                            ' planes and anti-pads.
                            Me.GerberStringList(i).DrawTransparencyMode(a_gfx,
                                                                        Color.FromArgb(alpha:=100, baseColor:=Color.Plum),
                                                                        Color.FromArgb(alpha:=100, baseColor:=Color.Ivory),
                                                                        Color.FromArgb(alpha:=100, baseColor:=Color.MediumOrchid),
                                                                        Me.Text_RenderMode)
                            ' Skipping the rest of the pass keeps a string whose layer counts as
                            ' both signal and plane from being drawn a second time with the plane
                            ' colors.
                            Continue For

                        End If

                        'Plane layers are drawn with the plane transparency colors
                        If Not Me.IsPlaneLayer(Me.GerberStringList(i).Layer) AndAlso Not Me.IsMixedLayerProcessedAsPlane(Me.GerberStringList(i).Layer) Then Continue For

                        ' Only plane or mixed-as-plane layers reach this call. A hidden layer that
                        ' is neither signal nor plane is not drawn at all. The trace color here is
                        ' the surface background color, so traces on hidden plane layers are
                        ' painted with the background color.
                        Me.GerberStringList(i).DrawTransparencyMode(a_gfx,
                                                                    Me.Color_DrawSurfaceBackground,
                                                                    Color.FromArgb(alpha:=100, baseColor:=Color.PapayaWhip),
                                                                    Color.FromArgb(alpha:=100, baseColor:=Color.Olive),
                                                                    Me.Text_RenderMode)

                    End If
                Next
            Next
        End If

    End Sub
    ''' <summary>
    ''' A simple overload of a Draw procedures for all the Coplanar ground pads on the coupon. TRANSPARENCY DRAW MODE IS ALSO SUPPORTED (layers that are not seen on the screen are not drawn) !!!
    ''' </summary>
    ''' <param name="a_CurrentLayerOnView"></param>
    ''' <param name="a_gfx"></param>
    Public Sub DrawCoplanarGroundPads(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        'If the Transparency mode is NOT active, then just draw the pads in random order
        If Me.TransparancyDrawMode = False Then
            ' The list is filtered by pad type, so entries of any other type are never drawn by
            ' this method, in either mode.
            For i As Integer = 0 To Me.CoplanarGroundPadList.Count - 1

                'Check if the Pad is on the current visased layer
                If Me.CoplanarGroundPadList(i).PadLayer <> a_CurrentLayerOnView Then Continue For

                'Check if the pad is realy a COPLANAR GROUND PAD
                If Me.CoplanarGroundPadList(i).PadType <> MConstants_MISC.ePADTYPE.COPLANAR_GROUND Then Continue For

                'Draw the Pad by giving up my property - THIS object
                Me.CoplanarGroundPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper)

            Next

        Else

            'Transparency mode is active then sort the pads from the top layer to the bottom. Just loop from the top of the stack to the bottom and filter the pads on that specified layer !!!
            For l_layer As Integer = Me.NumberOfLayers To 1 Step -1
                ' The type check sits inside each branch, after the layer match, so a pad of
                ' another type is skipped on every layer pass.
                For i As Integer = 0 To Me.CoplanarGroundPadList.Count - 1

                    'Check if the Pad is on the curretnly sorted layer
                    If Me.CoplanarGroundPadList(i).PadLayer <> l_layer Then Continue For

                    'Check if the Pad is on the current visased layer
                    If Me.CoplanarGroundPadList(i).PadLayer = a_CurrentLayerOnView Then

                        'If the Pad is on the currently seen layer, then draw it with normal color
                        If Me.CoplanarGroundPadList(i).PadType <> MConstants_MISC.ePADTYPE.COPLANAR_GROUND Then Continue For

                        Me.CoplanarGroundPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper)

                    Else

                        'If the pad is NOT on the current seen layer, then draw it with a transparent color
                        If Me.CoplanarGroundPadList(i).PadType <> MConstants_MISC.ePADTYPE.COPLANAR_GROUND Then Continue For

                        ' Hidden coplanar ground pads get a single fixed color at alpha 100 out of
                        ' 255, so lower layers still show through.
                        Me.CoplanarGroundPadList(i).DrawTransparencyMode(a_gfx, Color.FromArgb(alpha:=100, baseColor:=Color.SlateBlue))

                    End If
                Next
            Next
        End If

    End Sub
    ''' <summary>
    ''' A simple overload of a Draw procedures for all the AntiPads on the coupon.
    ''' </summary>
    ''' <param name="a_CurrentLayerOnView"></param>
    ''' <param name="a_gfx"></param>
    Public Sub DrawAntiPads(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        'If the Transparency mode is NOT active, then just draw the pads in random order
        If Me.TransparancyDrawMode = False Then
            ' Only ANTIPAD entries are drawn, in the anti-pad color rather than copper, on the
            ' viewed layer only.
            For i As Integer = 0 To Me.AntiPadList.Count - 1

                'Check if the Pad is on the current visased layer
                If Me.AntiPadList(i).PadLayer <> a_CurrentLayerOnView Then Continue For

                'Check if the pad is realy an ANTIPAD
                If Me.AntiPadList(i).PadType <> MConstants_MISC.ePADTYPE.ANTIPAD Then Continue For

                'Draw the Pad by giving up my property - THIS object
                Me.AntiPadList(i).Draw(a_gfx, Me.Color_Coupon_AntiPad_AntiTrace)

            Next

        Else

            'Transparency mode is active then sort the pads from the top layer to the bottom. Just loop from the top of the stack to the bottom and filter the pads on that specified layer !!!
            For l_layer As Integer = Me.NumberOfLayers To 1 Step -1
                ' The type filter applies to both the viewed and the hidden layers, so other types
                ' are never drawn by this method.
                For i As Integer = 0 To Me.AntiPadList.Count - 1

                    'Check if the Pad is on the curretnly sorted layer
                    If Me.AntiPadList(i).PadLayer <> l_layer Then Continue For

                    'Check if the Pad is on the current visased layer
                    If Me.AntiPadList(i).PadLayer = a_CurrentLayerOnView Then

                        'If the Pad is on the currently seen layer, then draw it with normal color
                        If Me.AntiPadList(i).PadType <> MConstants_MISC.ePADTYPE.ANTIPAD Then Continue For

                        Me.AntiPadList(i).Draw(a_gfx, Me.Color_Coupon_AntiPad_AntiTrace)

                    Else

                        'If the pad is NOT on the current seen layer, then draw it with a transparent color
                        If Me.AntiPadList(i).PadType <> MConstants_MISC.ePADTYPE.ANTIPAD Then Continue For

                        ' Hidden anti-pads are drawn in a fixed color at alpha 100.
                        Me.AntiPadList(i).DrawTransparencyMode(a_gfx, Color.FromArgb(alpha:=100, baseColor:=Color.Sienna))

                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' A simple overload of a Draw procedures for all the Signal pads on the coupon. TRANSPARENCY DRAW MODE IS ALSO SUPPORTED (layers that are not seen on the screen are not drawn) !!!
    ''' </summary>
    ''' <param name="a_CurrentLayerOnView"></param>
    ''' <param name="a_gfx"></param>
    Public Sub DrawSignalPads(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        'If the Transparency mode is NOT active, then just draw the pads in random order
        If Me.TransparancyDrawMode = False Then
            For i As Integer = 0 To Me.SignalPadList.Count - 1

                'Check if the Pad is on the current visased layer
                If Me.SignalPadList(i).PadLayer <> a_CurrentLayerOnView Then Continue For

                'Draw the Pad by giving up my property - THIS object
                Me.SignalPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper, Me.Color_Coupon_Structure_Highlight)

            Next

        Else

            'Transparency mode is active then sort the pads from the top layer to the bottom. Just loop from the top of the stack to the bottom and filter the pads on that specified layer !!!
            For l_layer As Integer = Me.NumberOfLayers To 1 Step -1
                ' Signal pads are drawn in full copper color whether or not their layer is in
                ' view. Transparency mode only changes their drawing order, top layer first. Pads
                ' outside 1 to NumberOfLayers are skipped, as in the other layered loops.
                For i As Integer = 0 To Me.SignalPadList.Count - 1

                    'Check if the Pad is on the curretnly sorted layer
                    If Me.SignalPadList(i).PadLayer <> l_layer Then Continue For

                    'Check if the JointPad is on the current visased layer
                    If Me.SignalPadList(i).PadLayer = a_CurrentLayerOnView Then

                        'If the Pad is on the currently seen layer, then draw it with normal color
                        Me.SignalPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper, Me.Color_Coupon_Structure_Highlight)

                    Else

                        'If the Pad is NOT on the current seen layer, then it is drawn with the normal color as well
                        Me.SignalPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper, Me.Color_Coupon_Structure_Highlight)

                    End If
                Next
            Next
        End If



    End Sub
    ''' <summary>
    ''' A simple overload of a Draw procedures for all the GroundContactPads on the coupon. TRANSPARENCY DRAW MODE IS ALSO SUPPORTED (layers that are not seen on the screen are not drawn) !!!
    ''' </summary>
    ''' <param name="a_CurrentLayerOnView"></param>
    ''' <param name="a_gfx"></param>
    Public Sub DrawGroundContactPads(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        'If the Transparency mode is NOT active, then just draw the pads in random order
        If Me.TransparancyDrawMode = False Then
            ' Ground contact pads are matched on Layer, not PadLayer, and are drawn whatever their
            ' pad type.
            For i As Integer = 0 To Me.GroundContactPadList.Count - 1

                'Check if the Pad is on the current visased layer
                If Me.GroundContactPadList(i).Layer <> a_CurrentLayerOnView Then Continue For

                'Draw the Pad by giving up my property - THIS object
                Me.GroundContactPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper_Ground3)

            Next

        Else

            'Transparency mode is active then sort the pads from the top layer to the bottom. Just loop from the top of the stack to the bottom and filter the pads on that specified layer !!!
            For l_layer As Integer = Me.NumberOfLayers To 1 Step -1
                ' Same top-to-bottom pass. Pads on layers outside 1 to NumberOfLayers are never
                ' drawn in this mode.
                For i As Integer = 0 To Me.GroundContactPadList.Count - 1

                    'Check if the Pad is on the curretnly sorted layer
                    If Me.GroundContactPadList(i).Layer <> l_layer Then Continue For

                    'Check if the Pad is on the current visased layer
                    If Me.GroundContactPadList(i).Layer = a_CurrentLayerOnView Then

                        'If the Pad is on the currently seen layer, then draw it with normal color
                        Me.GroundContactPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper_Ground3)

                    Else

                        'If the Pad is NOT on the current seen layer, then draw it with a transparent color
                        Me.GroundContactPadList(i).DrawTransparencyMode(a_gfx, Color.FromArgb(alpha:=100, baseColor:=Color.Linen))

                    End If
                Next
            Next
        End If


    End Sub
    ''' <summary>
    ''' A simple overload of a Draw procedures for all the GroundContactTraces on the coupon.
    ''' </summary>
    ''' <param name="a_CurrentLayerOnView"></param>
    ''' <param name="a_gfx"></param>
    Public Sub DrawGroundContactTraces(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        'If the Transparency mode is NOT active, then just draw the pads in random order
        If Me.TransparancyDrawMode = False Then
            ' Ground contact traces use the same copper color as GROUND pads.
            For i As Integer = 0 To Me.SPP_GroundContactTraceList.Count - 1

                'Check if the Pad is on the current visased layer
                If Me.SPP_GroundContactTraceList(i).Layer <> a_CurrentLayerOnView Then Continue For

                'Draw the Pad by giving up my property - THIS object
                Me.SPP_GroundContactTraceList(i).Draw(a_gfx, Me.Color_Coupon_Copper_Ground1)

            Next

        Else

            'Transparency mode is active then sort the pads from the top layer to the bottom. Just loop from the top of the stack to the bottom and filter the pads on that specified layer !!!
            For l_layer As Integer = Me.NumberOfLayers To 1 Step -1
                ' Hidden ground contact traces use red at alpha 100. Traces outside 1 to
                ' NumberOfLayers are skipped in this mode.
                For i As Integer = 0 To Me.SPP_GroundContactTraceList.Count - 1

                    'Check if the Pad is on the curretnly sorted layer
                    If Me.SPP_GroundContactTraceList(i).Layer <> l_layer Then Continue For

                    'Check if the Pad is on the current visased layer
                    If Me.SPP_GroundContactTraceList(i).Layer = a_CurrentLayerOnView Then

                        'If the Pad is on the currently seen layer, then draw it with normal color
                        Me.SPP_GroundContactTraceList(i).Draw(a_gfx, Me.Color_Coupon_Copper_Ground1)

                    Else

                        'If the Pad is NOT on the current seen layer, then draw it with a transparent color
                        Me.SPP_GroundContactTraceList(i).DrawTransparencyMode(a_gfx, Color.FromArgb(alpha:=100, baseColor:=Color.Red))

                    End If
                Next
            Next
        End If

    End Sub
    ''' <summary>
    ''' A simple overload of a Draw procedures for all the Ground pads on the coupon. TRANSPARENCY DRAW MODE IS ALSO SUPPORTED (layers that are not seen on the screen are not drawn) !!!
    ''' </summary>
    ''' <param name="a_CurrentLayerOnView"></param>
    ''' <param name="a_gfx"></param>
    Public Sub DrawGroundPads(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        'If the Transparency mode is NOT active, then just draw the pads in random order
        If Me.TransparancyDrawMode = False Then
            ' Pads of any type other than GROUND are drawn in the surface background color. They
            ' cover whatever earlier Draw calls painted on the same spot, so the order in which
            ' the caller runs the Draw methods decides what stays visible.
            For i As Integer = 0 To Me.GroundPadList.Count - 1

                'Check if the Pad is on the current visased layer
                If Me.GroundPadList(i).PadLayer <> a_CurrentLayerOnView Then Continue For

                'Draw the Pad by giving up my property - THIS object
                If Me.GroundPadList(i).PadType = MConstants_MISC.ePADTYPE.GROUND Then

                    Me.GroundPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper_Ground1)

                Else

                    Me.GroundPadList(i).Draw(a_gfx, Me.Color_DrawSurfaceBackground)

                End If

            Next

        Else

            'Transparency mode is active then sort the pads from the top layer to the bottom. Just loop from the top of the stack to the bottom and filter the pads on that specified layer !!!
            For l_layer As Integer = Me.NumberOfLayers To 1 Step -1
                ' Pads on the viewed layer keep the same type-based color choice as when
                ' transparency is off. Only the hidden layers switch to the transparent calls.
                For i As Integer = 0 To Me.GroundPadList.Count - 1

                    'Check if the Pad is on the curretnly sorted layer
                    If Me.GroundPadList(i).PadLayer <> l_layer Then Continue For

                    'Check if the Pad is on the current visased layer
                    If Me.GroundPadList(i).PadLayer = a_CurrentLayerOnView Then

                        'If the Pad is on the currently seen layer, then draw it with normal color
                        If Me.GroundPadList(i).PadType = MConstants_MISC.ePADTYPE.GROUND Then

                            Me.GroundPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper_Ground1)

                        Else

                            Me.GroundPadList(i).Draw(a_gfx, Me.Color_DrawSurfaceBackground)

                        End If

                    Else

                        'If the Pad is NOT on the current seen layer, then draw it with a transparent color
                        If Me.GroundPadList(i).PadType = MConstants_MISC.ePADTYPE.GROUND Then

                            ' GROUND pads on hidden layers are drawn in a fixed color at alpha
                            ' 100.
                            Me.GroundPadList(i).DrawTransparencyMode(a_gfx, Color.FromArgb(alpha:=100, baseColor:=Color.Tan))

                        Else

                            ' A non-GROUND pad on a hidden layer is also drawn in the background
                            ' color, at that color's own alpha rather than 100. It can hide copper
                            ' drawn earlier from other layers.
                            Me.GroundPadList(i).DrawTransparencyMode(a_gfx, Me.Color_DrawSurfaceBackground)

                        End If
                    End If
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' A simple overload of a Draw procedures for all the Thieving pads on the coupon. TRANSPARENCY DRAW MODE IS ALSO SUPPORTED (layers that are not seen on the screen are not drawn) !!!
    ''' </summary>
    ''' <param name="a_CurrentLayerOnView"></param>
    ''' <param name="a_gfx"></param>
    Public Sub DrawThievingPads_New(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        'If the Transparency mode is NOT active, then just draw the pads in random order
        If Me.TransparancyDrawMode = False Then
            ' When transparency is off, only pads on the viewed layer are drawn. When it is on,
            ' there is no per-layer pass: every thieving pad is drawn once, in list order,
            ' including pads whose layer number is outside 1 to NumberOfLayers.
            For i As Integer = 0 To Me.ThievingPadList.Count - 1

                'Check if the Pad is on the current visased layer
                If Me.ThievingPadList(i).PadLayer <> a_CurrentLayerOnView Then Continue For

                'Draw the Pad by giving up my property - THIS object
                Me.ThievingPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper_Thieving)

            Next

        Else

            'Transparency mode is active then draw all the pads in list order, the ones on other layers with a transparent color
            For i As Integer = 0 To Me.ThievingPadList.Count - 1

                'Check if the JointPad is on the current visased layer
                If Me.ThievingPadList(i).PadLayer = a_CurrentLayerOnView Then

                    'If the Pad is on the currently seen layer, then draw it with normal color
                    Me.ThievingPadList(i).Draw(a_gfx, Me.Color_Coupon_Copper_Thieving)

                Else

                    'If the Pad is NOT on the current seen layer, then draw it with a transparent color
                    Me.ThievingPadList(i).DrawTransparencyMode(a_gfx, Color.FromArgb(alpha:=100, baseColor:=Color.PeachPuff))

                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' A simple overload of a Draw procedures for all the holes on the coupon.
    ''' </summary>
    ''' <param name="a_CurrentLayerOnView"></param>
    ''' <param name="a_gfx"></param>
    Public Sub DrawHoles(ByVal a_CurrentLayerOnView As Integer, ByRef a_gfx As Graphics)

        ' A hole shows on every layer from StartLayer to EndLayer, both ends included. For
        ' example, StartLayer 2 and EndLayer 5 show it on layers 2, 3, 4 and 5. If StartLayer is
        ' greater than EndLayer, the hole is never drawn. Holes ignore the transparency mode and
        ' are never drawn for layers out of view.
        For i As Integer = 0 To Me.HoleList.Count - 1

            'Check if the Hole is on the currently visaed coupon layer
            If a_CurrentLayerOnView >= Me.HoleList(i).StartLayer AndAlso a_CurrentLayerOnView <= Me.HoleList(i).EndLayer Then

                Me.HoleList(i).Draw(a_gfx, Me.Color_Coupon_Hole)

            End If
        Next

    End Sub
    ''' <summary>
    ''' Method checks whether the currently selected probe pair is compatible.
    ''' </summary>
    Public Function Check_And_Accept_Style2_Probe_Pair() As Boolean

        'Default return value
        Check_And_Accept_Style2_Probe_Pair = False

        'Check the currently slected probes if they match with the style2 probe model AND CORRECT Pitch ....
        If Me.Probe.IsStyle2_ProbePair = False Then

            'Replace the probe model to the style2
            Me.Probe.CurrentSelected_SingleEndedProbe = "IP-XX /0.1"""
            ' Both the single-ended and the differential selection are overwritten together, so
            ' any probe the user picked for either one is lost. The doubled quote inside the
            ' literal stores a single inch mark. The function returns True in both branches, so a
            ' caller cannot tell from the result whether the probes were replaced.
            Me.Probe.CurrentSelected_DifferentialProbe = "ACC274 (IPD-100 /0.1"", 4 pin Square)"

            'Return value = TRUE
            Check_And_Accept_Style2_Probe_Pair = True

        Else
            'Then the user already selected a correct probe...
            Check_And_Accept_Style2_Probe_Pair = True

        End If

    End Function
    ''' <summary>
    ''' Method checks whether the currently selected probe pair is compatible.
    ''' </summary>
    Public Function Check_And_Accept_Style3_Probe_Pair() As Boolean

        'Default return value
        Check_And_Accept_Style3_Probe_Pair = False

        'Check the currently slected probes if they match with the style3 probe model AND CORRECT Pitch ....
        If Me.Probe.IsStyle3_ProbePair = False Then

            'Replace the probe model to the style3
            Me.Probe.CurrentSelected_SingleEndedProbe = "IP-XX /0.14"""
            ' Style 3 uses a different pair than styles 2 and 4. As in the other styles, the
            ' result is True whether or not the selection was changed.
            Me.Probe.CurrentSelected_DifferentialProbe = "ACC270 (IPD-100 /Standard)"

            'Return value = TRUE
            Check_And_Accept_Style3_Probe_Pair = True

        Else
            'Then the user already selected a correct probe...
            Check_And_Accept_Style3_Probe_Pair = True

        End If

    End Function
    ''' <summary>
    ''' METHOD checks whether the currently selected probes are type of the Style 4 - Probe pair, if so the method will return TRUE, if wrong type of probe is selected, then it will automatically alter the probe parameters.
    ''' </summary>
    ''' <returns></returns>
    Public Function Check_And_Accept_Style4_ProbePair() As Boolean

        'Default return value
        Check_And_Accept_Style4_ProbePair = False

        'Check the currently slected probes if they match with the style4 probe model
        If Me.Probe.IsStyle4_ProbePair = False Then

            'Replace the probe model to the style4
            Me.Probe.CurrentSelected_SingleEndedProbe = "IP-XX /0.1"""
            ' These are the same two strings that style 2 sets, so switching between style 2 and
            ' style 4 leaves the selection unchanged when the check passes.
            Me.Probe.CurrentSelected_DifferentialProbe = "ACC274 (IPD-100 /0.1"", 4 pin Square)"

            'Return value = TRUE
            Check_And_Accept_Style4_ProbePair = True

        Else
            'Then the user already selected a correct probe...
            Check_And_Accept_Style4_ProbePair = True

        End If
    End Function
#End Region

End Class
