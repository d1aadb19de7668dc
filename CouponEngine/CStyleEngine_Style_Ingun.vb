' Builds a complete coupon of the STYLE_INGUN layout through the shared CCouponEngine. Generate
' first lays out two columns of eight launch sites (ground pad, signal pad, drills and anti-pads).
' It then tries to place each structure marked for generation on a free signal pad or pad pair,
' drawing its traces and impedance label, and finally adds coupon size, plane bands, outline, user
' text, insertion indicators and copper thieving. The two assignment-status collections are the
' shared state: Generate_Launch_Pads fills them, the pad searches and collision checks read them,
' and FlagSignalPadToStructureID marks pads as taken, so a structure's pads must be flagged before
' the next structure is searched. Structures that cannot be placed are added to the engine's
' incompatible list with a reason code instead of raising an error.
Imports System.Drawing
Imports CouponEngine.MConstants_MISC
Imports ControlledImpedanceStructures
Imports StringTools

''' <summary>
''' Holds no geometry of its own: every pad, trace, hole and text string goes into the engine behind
''' _CEngineRef, while this class keeps only the per-run pad assignments used to choose launch
''' sites.
''' </summary>
Public NotInheritable Class CStyleEngine_Style_Ingun

    ''' <summary>
    ''' The engine that receives all generated items and supplies every STYLE_INGUN_ setting read
    ''' here; it is fixed at construction.
    ''' </summary>
    Private ReadOnly _CEngineRef As CCouponEngine

    Public ReadOnly Property CEngineRef() As CCouponEngine
        Get
            CEngineRef = _CEngineRef
        End Get
    End Property

    ''' <summary>
    ''' Per-side pad count of 8; Generate_Launch_Pads and the pad searches work from their own
    ''' literal 8 and fixed indexes 0 to 7.
    ''' </summary>
    Private _intTotalPadsPerSide As Integer = 8
    ''' <summary>
    ''' One entry per left-column launch site, pad IDs 1 to 8 at indexes 0 to 7, each holding the
    ''' signal pad centre plus the structure ID and layer assigned to it; AssignmentID 0 means the
    ''' pad is free. Filled from the first stackup layer only, so it holds exactly eight entries
    ''' after Generate_Launch_Pads.
    ''' </summary>
    Private SignalPad_AssignStatus_LeftColl As New CSignalPadAssignmentStatusCollection
    ''' <summary>
    ''' Right-column counterpart holding pad IDs 9 to 16 at indexes 0 to 7, so index i on both sides
    ''' is the same row and pad k faces pad k + 8.
    ''' </summary>
    Private SignalPad_AssignStatus_RightColl As New CSignalPadAssignmentStatusCollection

    ''' <summary>
    ''' The localisation assembly and its CouponErrorStrings resource manager are resolved once, in
    ''' the constructor.
    ''' </summary>
    Private ReadOnly _myResources As System.Reflection.Assembly
    Private ReadOnly _locErrorStringResource As System.Resources.ResourceManager

    ''' <summary>
    ''' Only the engine reference is kept; the ByRef parameter is never reassigned, so it behaves
    ''' like ByVal here.
    ''' </summary>
    Public Sub New(ByRef a_CEngRef As CCouponEngine)
        ' Assembly.Load resolves by display name and throws if the assembly cannot be found, so
        ' construction fails without it.
        _myResources = System.Reflection.Assembly.Load("LocalizationResource")
        _locErrorStringResource = New System.Resources.ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)
        Me._CEngineRef = a_CEngRef
    End Sub

    ''' <summary>
    ''' Runs the whole layout in a fixed order. Pads must exist before structures because the
    ''' searches read the assignment collections that Generate_Launch_Pads fills.
    ''' Generate_CouponSize must precede the plane, outline, user-text and insertion-indicator steps
    ''' because those read CouponSize; structure placement does not, since pad positions come from
    ''' STYLE_INGUN_Coupon_Length directly. DisableStructuresOnIncompatibleList runs last so every
    ''' rejection from this pass is already on the list.
    ''' </summary>
    Public Sub Generate()

        Try

            CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_INGUN
            ' Rebuilds both pad columns and resets every pad to free, so a repeated Generate
            ' starts with no assignments carried over.
            Generate_Launch_Pads()

            '************************************************
            '***** STRUCTURES ** STRUCTURES ** STRUCTURES ***
            '************************************************
            Dim i As Integer
            ' Structures are handled in list order and each takes the first qualifying pad the
            ' search finds, so earlier structures get the preferred pads; i is recorded as the
            ' structure's index in each CUnGeneratedStructure.
            For i = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
                Dim struct As CStructure = CEngineRef.ImpStructuresRef.StructuresUsedList(i)
                Dim getMainType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = struct.Structure_MainType

                ' Structures not marked ToBeGenerated are skipped silently and never appear on the
                ' incompatible list.
                If struct.ToBeGenerated Then
                    '************ Single-Ended *****************
                    If CStructuresMain.IsTypeOnlyRegularSingleEnded(getMainType).Item1 = True Then

                        ' Plain single-ended and differential structures need a signal layer or a
                        ' mixed layer processed as signal; failing both jumps to the
                        ' LayerNotCorrectType record below.
                        If CEngineRef.IsSignalLayer(struct.SignalLayer1) = False Then
                            If CEngineRef.IsMixedLayerProcessedAsSignal(struct.SignalLayer1) = False Then
                                GoTo Label_CANNOT_BE_GENERATED
                            End If
                        End If

                        ' Returns -1 when no pad in the searched order is both free and clear of
                        ' collisions on this layer.
                        Dim intLaunchSigPadID As Integer = _
                        GetNextAvailableLaunchPad_SingleEnded_ID(struct.SignalLayer1)

                        ' CheckPad_NonAvailabilityFlag returns True when a pad was found, so False
                        ' here means every candidate pad was taken or blocked.
                        If CheckPad_NonAvailabilityFlag(intLaunchSigPadID) = False Then
                            _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                            Continue For
                        End If
                        ' Drawing also flags the pad as assigned, which is what stops the next
                        ' structure's search from choosing it.
                        Generate_SingleEnded_Structure(intLaunchSigPadID, struct)
                        ' The probe channel depends only on the chosen pad ID; for example pad 3
                        ' gets CH2.
                        Update_CITS_Channel_Data_SingleEnded(intLaunchSigPadID, struct)
                        Continue For
' Reached only through the GoTo above, because the success and no-pad paths both leave with
' Continue For first.
Label_CANNOT_BE_GENERATED:
                        _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.LayerNotCorrectType))

                        '************************************************
                        '************ Differential ********************
                    ElseIf CStructuresMain.IsTypeOnlyRegularDifferential(getMainType).Item1 = True Then

                        ' Same layer rule as the plain single-ended case; a differential structure
                        ' then needs a pad pair, and both pads come from one column.
                        If CEngineRef.IsSignalLayer(struct.SignalLayer1) = False Then
                            If CEngineRef.IsMixedLayerProcessedAsSignal(struct.SignalLayer1) = False Then
                                GoTo Label_CANNOT_BE_GENERATED_2
                            End If
                        End If

                        ' Every pair the searches build lists the lower pad ID first, such as
                        ' (1,3) or (6,8), and the drawing code relies on that to bend each trace
                        ' toward the other.
                        Dim oPadPair As CDiffPadPair = GetNextAvailableLaunchPads_DiffPair_IDs(struct.SignalLayer1)

                        ' A pair counts as unavailable only when both of its IDs are -1.
                        If CheckPadPair_NonAvailabilityFlag(oPadPair) = False Then
                            _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                            Continue For
                        End If
                        Generate_Differential_Structure(oPadPair.PadID_1, oPadPair.PadID_2, struct)
                        Update_CITS_Channel_Data_Differential(oPadPair.PadID_1, oPadPair.PadID_2, struct)
                        Continue For
Label_CANNOT_BE_GENERATED_2:
                        _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.LayerNotCorrectType))

                        '************************************************
                        '**************** Coplanar Structures *****************
                        '*************** Single-Ended CoplanarWG**************
                    ElseIf CStructuresMain.IsTypeOnlySingleEndedCoplanarWaveguide(getMainType).Item1 = True Then

                        ' Coplanar waveguide structures are accepted only on plane layers or mixed
                        ' layers processed as plane, the opposite of the test used for the plain
                        ' structures above.
                        If CEngineRef.IsPlaneLayer(struct.SignalLayer1) = False Then
                            If CEngineRef.IsMixedLayerProcessedAsPlane(struct.SignalLayer1) = False Then
                                GoTo Label_CANNOT_BE_GENERATED_3
                            End If
                        End If

                        ' Pad search and channel mapping are shared with plain single-ended
                        ' structures; only the drawing call differs.
                        Dim intLaunchSigPadID As Integer = _
                        GetNextAvailableLaunchPad_SingleEnded_ID(struct.SignalLayer1)

                        If CheckPad_NonAvailabilityFlag(intLaunchSigPadID) = False Then
                            _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                            Continue For
                        End If
                        Generate_SingleEnded_CoplanarWG_Structure(intLaunchSigPadID, struct)
                        Update_CITS_Channel_Data_SingleEnded(intLaunchSigPadID, struct)
                        Continue For
Label_CANNOT_BE_GENERATED_3:
                        _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.LayerNotCorrectType))

                        '************************************************
                        '************ *Differential Coplanar* *********
                    ElseIf CStructuresMain.IsTypeOnlyDifferentialCoplanarWaveguide(getMainType).Item1 = True Then

                        If CEngineRef.IsPlaneLayer(struct.SignalLayer1) = False Then
                            If CEngineRef.IsMixedLayerProcessedAsPlane(struct.SignalLayer1) = False Then
                                GoTo Label_CANNOT_BE_GENERATED_4
                            End If
                        End If

                        ' Pair search and channel mapping are shared with plain differential
                        ' structures; only the drawing call adds the anti-traces.
                        Dim oPadPair As CDiffPadPair = GetNextAvailableLaunchPads_DiffPair_IDs(struct.SignalLayer1)

                        If CheckPadPair_NonAvailabilityFlag(oPadPair) = False Then
                            _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                            Continue For
                        End If
                        Generate_Differential_CoplanarWG_Structure(oPadPair.PadID_1, oPadPair.PadID_2, struct)
                        Update_CITS_Channel_Data_Differential(oPadPair.PadID_1, oPadPair.PadID_2, struct)
                        Continue For
Label_CANNOT_BE_GENERATED_4:
                        _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.LayerNotCorrectType))
                        '************************************************

                    Else
                        '**** Not-supported !!! Add to Not-Generated List
                        _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.StructureUnsupportedForStyle))
                    End If
                End If
            Next

            ' Coupon size comes from style settings, not from where pads landed, so it can be set
            ' after placement; every step below reads CouponSize.
            Generate_CouponSize()
            Generate_Plane_Layers()
            Generate_Coupon_Outline()

            ' User text is centred on the coupon's top edge, which needs CouponSize from above.
            GenerateUserText()

            ' OFF, or any value not listed, draws no insertion indicator.
            Select Case _CEngineRef.STYLE_INGUN_Insertion_Sequence_Indicators
                Case eINGUN_INSERTION_SEQ_INDICATORS.SYMBOLS
                    GenerateInsertionSequenceSymbols()
                Case eINGUN_INSERTION_SEQ_INDICATORS.NUMBERS
                    GenerateInsertionSequenceNumbers()
                Case eINGUN_INSERTION_SEQ_INDICATORS.OFF
                    '** Do Nothing
            End Select


            ' Thieving is requested only after all traces, pads, planes and text exist.
            If CEngineRef.CopperThievingOn = True Then
                CEngineRef.Generate_Copper_Thieving_For_Layers()
            End If

            ' Applies every rejection added during the structure loop, after all drawing is
            ' finished.
            _CEngineRef.DisableStructuresOnIncompatibleList()


        Catch ex As Exception
            ' Rethrows with the original stack trace; the Try adds no handling of its own.
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' Maps a single-ended pad to one of four probe channels, four pads per channel; CH1, for
    ''' example, takes pads 1 and 8 on the left and 9 and 16 on the right. A pad ID outside 1 to 16
    ''' leaves the structure's current selection unchanged.
    ''' </summary>
    Private Sub Update_CITS_Channel_Data_SingleEnded(ByVal intSignalPadID As Integer, ByRef struct As CStructure)
        Select Case intSignalPadID
            Case 1, 8, 9, 16
                struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1
            Case 3, 6, 11, 14
                struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH2
            Case 4, 5, 12, 13
                struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3
            Case 2, 7, 10, 15
                struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH4
        End Select
    End Sub

    ''' <summary>
    ''' Maps the eight pairs the pair searches can return to a channel pair, in either argument
    ''' order. Pairs (1,3), (6,8), (14,16) and (9,11) get CH1_AND_CH2; (5,7), (2,4), (10,12) and
    ''' (13,15) get CH3_AND_CH4; any other combination leaves the selection unchanged.
    ''' </summary>
    Private Sub Update_CITS_Channel_Data_Differential(ByVal intSignalPadID1 As Integer, ByVal intSignalPadID2 As Integer, ByRef struct As CStructure)
        If (intSignalPadID1 = 1 AndAlso intSignalPadID2 = 3) Or (intSignalPadID1 = 3 AndAlso intSignalPadID2 = 1) Then
            struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
            Exit Sub
        ElseIf (intSignalPadID1 = 5 AndAlso intSignalPadID2 = 7) Or (intSignalPadID1 = 7 AndAlso intSignalPadID2 = 5) Then
            struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
            Exit Sub
        ElseIf (intSignalPadID1 = 16 AndAlso intSignalPadID2 = 14) Or (intSignalPadID1 = 14 AndAlso intSignalPadID2 = 16) Then
            struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
            Exit Sub
        ElseIf (intSignalPadID1 = 12 AndAlso intSignalPadID2 = 10) Or (intSignalPadID1 = 10 AndAlso intSignalPadID2 = 12) Then
            struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
            Exit Sub
        ElseIf (intSignalPadID1 = 8 AndAlso intSignalPadID2 = 6) Or (intSignalPadID1 = 6 AndAlso intSignalPadID2 = 8) Then
            struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
            Exit Sub
        ElseIf (intSignalPadID1 = 4 AndAlso intSignalPadID2 = 2) Or (intSignalPadID1 = 2 AndAlso intSignalPadID2 = 4) Then
            struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
            Exit Sub
        ElseIf (intSignalPadID1 = 9 AndAlso intSignalPadID2 = 11) Or (intSignalPadID1 = 11 AndAlso intSignalPadID2 = 9) Then
            struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
            Exit Sub
        ElseIf (intSignalPadID1 = 13 AndAlso intSignalPadID2 = 15) Or (intSignalPadID1 = 15 AndAlso intSignalPadID2 = 13) Then
            struct.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Centres the user-defined text horizontally on the coupon's top edge (Y equal to
    ''' CouponSize.Height) on each surface layer whose text switch is on; both layers get the same
    ''' origin.
    ''' </summary>
    Private Sub GenerateUserText()

        Dim szUsrTextSize As SizeF = CEngineRef.GetGerberStringSize_UserDefinedText()

        Dim ptCaptionStartOrigin As New PointF((CEngineRef.CouponSize.Width / 2), CEngineRef.CouponSize.Height)
        ' For example, a coupon 1000 wide with text 200 wide starts the text at X = 400.
        ptCaptionStartOrigin.X = ptCaptionStartOrigin.X - (szUsrTextSize.Width / 2)

        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True Then
            CEngineRef.Generate_User_Defined_Text_Top_Layer(ptCaptionStartOrigin, -1)
        End If

        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True Then
            CEngineRef.Generate_User_Defined_Text_Bottom_Layer(ptCaptionStartOrigin, -1)
        End If

    End Sub

    ''' <summary>
    ''' Draws four insertion-sequence numbers, one near each coupon corner. Labels 1 and 2 go on the
    ''' first layer at the low-X/low-Y and high-X/high-Y corners, and labels 3 and 4 go on the last
    ''' layer at the other two corners through the reversed writer. The multipliers on each label's
    ''' own size set how far it sits in from the edges.
    ''' </summary>
    Private Sub GenerateInsertionSequenceNumbers()

        Dim strNonInvert As String = "1"
        Dim strInvert1 As String = "2"
        Dim strInvert2 As String = "3"
        Dim strNonInvert2 As String = "4"

        ' Each label's measured size drives its corner offset, so changing the impedance text size
        ' or spacing moves the labels with it.
        Dim szNonInvert As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strNonInvert, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)
        Dim szInvert1 As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strInvert1, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)
        Dim szInvert2 As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strInvert2, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)
        Dim szNonInvert2 As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strNonInvert2, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)

        '** 2 Front
        Dim ptOrg1 As New PointF(0.0 + (szNonInvert.Width * 1.1), (szNonInvert.Height * 0.1))
        ' Labels near the far edges are pulled inward by multiples of their own width and height,
        ' 1.6 widths and 1.4 heights here, so their origin lands inside the outline.
        Dim ptOrg2 As New PointF(_CEngineRef.CouponSize.Width - (szInvert1.Width * 1.6), _CEngineRef.CouponSize.Height - (szInvert1.Height * 1.4))
        '** 2 Back
        Dim ptOrg3 As New PointF(0.0 + (szInvert2.Width * 0.1), _CEngineRef.CouponSize.Height - (szInvert1.Height * 1.4))
        Dim ptOrg4 As New PointF(_CEngineRef.CouponSize.Width - (szNonInvert2.Width * 2.4), (szNonInvert.Height * 0.2))

        GenerateGerberStringLines(ptOrg1, strNonInvert, 0, CEngineRef.StackupRef.FirstLayerNumber(), eTEXTTYPE.IMPEDANCE_TEXT)
        GenerateGerberStringLines(ptOrg2, strInvert1, 0, CEngineRef.StackupRef.FirstLayerNumber(), eTEXTTYPE.IMPEDANCE_TEXT)
        ' Last-layer labels use the reversed writer, which flips the glyphs and reverses the
        ' character order.
        GenerateGerberStringLines_Reversed(ptOrg3, strInvert2, 0, CEngineRef.StackupRef.LastLayerNumber(), eTEXTTYPE.IMPEDANCE_TEXT)
        GenerateGerberStringLines_Reversed(ptOrg4, strNonInvert2, 0, CEngineRef.StackupRef.LastLayerNumber(), eTEXTTYPE.IMPEDANCE_TEXT)

    End Sub

    ''' <summary>
    ''' Same corner layout as GenerateInsertionSequenceNumbers, using four symbol glyphs from
    ''' CouponFont and different inset factors.
    ''' </summary>
    Private Sub GenerateInsertionSequenceSymbols()

        Dim strNonInvert As String = "Δ"
        Dim strInvert1 As String = "□"
        Dim strInvert2 As String = "◊"
        Dim strNonInvert2 As String = "*"

        Dim szNonInvert As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strNonInvert, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)
        Dim szInvert1 As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strInvert1, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)
        Dim szInvert2 As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strInvert2, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)
        Dim szNonInvert2 As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strNonInvert2, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)

        '** 2 Front
        Dim ptOrg1 As New PointF(0.0 + (szNonInvert.Width * 0.3), (szNonInvert.Height * 0.3))
        ' Inset 1.35 of the symbol's own width and height from the far corner.
        Dim ptOrg2 As New PointF(_CEngineRef.CouponSize.Width - (szInvert1.Width * 1.35), _CEngineRef.CouponSize.Height - (szInvert1.Height * 1.35))
        '** 2 Back
        Dim ptOrg3 As New PointF(0.0 + (szInvert2.Width * 0.3), _CEngineRef.CouponSize.Height - (szInvert1.Height * 1.35))
        Dim ptOrg4 As New PointF(_CEngineRef.CouponSize.Width - (szNonInvert2.Width * 1.3), (szNonInvert.Height * 0.3))

        GenerateGerberStringLines(ptOrg1, strNonInvert, 0, CEngineRef.StackupRef.FirstLayerNumber(), eTEXTTYPE.IMPEDANCE_TEXT)
        GenerateGerberStringLines(ptOrg2, strInvert1, 0, CEngineRef.StackupRef.FirstLayerNumber(), eTEXTTYPE.IMPEDANCE_TEXT)
        GenerateGerberStringLines_Reversed(ptOrg3, strInvert2, 0, CEngineRef.StackupRef.LastLayerNumber(), eTEXTTYPE.IMPEDANCE_TEXT)
        GenerateGerberStringLines_Reversed(ptOrg4, strNonInvert2, 0, CEngineRef.StackupRef.LastLayerNumber(), eTEXTTYPE.IMPEDANCE_TEXT)

    End Sub

    ''' <summary>
    ''' Draws one straight trace of width W1 on the structure's layer, from the signal pad centre
    ''' for STYLE_INGUN_TestTraceLength toward the coupon interior, then flags the pad and adds its
    ''' label. For example, pad 3 at (150, 240) with length 500 ends at (650, 240), while a
    ''' right-column pad at X 850 would end at X 350.
    ''' </summary>
    Private Sub Generate_SingleEnded_Structure(ByVal pintSignalPadID As Integer, ByRef pStruct As CStructure)
        Dim sngConversionFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor()

        '** Determine Trace Direction
        Dim eTraceDirection As eTestTraceDirection = GetTraceDirection(pintSignalPadID)
        Dim sngSigW As Single = pStruct.Structure_W1
        Dim intSigLayer As Integer = pStruct.SignalLayer1

        Dim ppntSigTraceStart1, ppntSigTraceEnd1 As PointF
        '*** Derived from Signal PadPosition
        Dim ppntSignalPadPosition As PointF = GetSignalPadPosition(pintSignalPadID)
        '*** Derived from PadPosition
        ppntSigTraceStart1 = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        ' Left-column pads (1 to 8) run toward +X and right-column pads toward -X, so traces
        ' launched from both columns on one row head toward each other; the opposite-launch
        ' collision checks guard against that overlap.
        If eTraceDirection = eTestTraceDirection.LeftToRight Then
            ppntSigTraceEnd1 = New PointF(ppntSigTraceStart1.X + CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition.Y)
        ElseIf eTraceDirection = eTestTraceDirection.RightToLeft Then
            ppntSigTraceEnd1 = New PointF(ppntSigTraceStart1.X - CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition.Y)
        End If

        '**** 1. Generate Traces
        CEngineRef.AddTrace(pStruct.Structure_ID, ppntSigTraceStart1, ppntSigTraceEnd1, sngSigW, intSigLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        '**** Update SignalPad with Structure Assignments
        FlagSignalPadToStructureID(pintSignalPadID, pStruct.Structure_ID, intSigLayer)

        '**** 2. Generate Impedance Text
        GenerateImpedanceText_SingleEnded(intSigLayer, pStruct.Structure_ID, pStruct.TargetImpedance, pStruct.TargetTolerance, pintSignalPadID, ppntSignalPadPosition)


    End Sub

    ''' <summary>
    ''' Same trace as the plain single-ended case, preceded by a round-pen anti-trace along the same
    ''' path whose width of W1 + 2 * D1 clears D1 of copper on each side of the trace.
    ''' </summary>
    Private Sub Generate_SingleEnded_CoplanarWG_Structure(ByVal pintSignalPadID As Integer, ByRef pStruct As CStructure)
        Dim sngConversionFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor()

        '** Determine Trace Direction
        Dim eTraceDirection As eTestTraceDirection = GetTraceDirection(pintSignalPadID)
        Dim sngTraceW As Single = pStruct.Structure_W1
        Dim sngTraceGap As Single = pStruct.Structure_D1
        ' For example, W1 = 6 and D1 = 5 give an anti-trace 16 wide around the 6-wide trace.
        Dim sngTotalAntiPadWidth As Single = sngTraceW + (sngTraceGap * 2)
        Dim intSigLayer As Integer = pStruct.SignalLayer1

        Dim ppntSigTraceStart1, ppntSigTraceEnd1 As PointF
        '*** Derived from Signal PadPosition
        Dim ppntSignalPadPosition As PointF = GetSignalPadPosition(pintSignalPadID)
        '*** Derived from PadPosition
        ppntSigTraceStart1 = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        If eTraceDirection = eTestTraceDirection.LeftToRight Then
            ppntSigTraceEnd1 = New PointF(ppntSigTraceStart1.X + CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition.Y)
        ElseIf eTraceDirection = eTestTraceDirection.RightToLeft Then
            ppntSigTraceEnd1 = New PointF(ppntSigTraceStart1.X - CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition.Y)
        End If

        '**** 0. Generate AntiPad First
        CEngineRef.AddAntiTrace(ppntSigTraceStart1, ppntSigTraceEnd1, sngTotalAntiPadWidth, intSigLayer, eTRACE_PEN_SHAPE.ROUND, False)

        '**** 1. Generate Traces
        CEngineRef.AddTrace(pStruct.Structure_ID, ppntSigTraceStart1, ppntSigTraceEnd1, sngTraceW, intSigLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        '**** Update SignalPad with Structure Assignments
        FlagSignalPadToStructureID(pintSignalPadID, pStruct.Structure_ID, intSigLayer)

        '**** 2. Generate Impedance Text
        GenerateImpedanceText_SingleEnded(intSigLayer, pStruct.Structure_ID, pStruct.TargetImpedance, pStruct.TargetTolerance, pintSignalPadID, ppntSignalPadPosition)


    End Sub

    ''' <summary>
    ''' Draws a differential pair from two pads two rows apart in one column. Each trace first runs
    ''' diagonally toward the other pad, then straight to TestTraceLength from its pad, so the
    ''' straight parts run coupled along the row between the two pads. Both pads are flagged, and
    ''' one label covers the pair.
    ''' </summary>
    Private Sub Generate_Differential_Structure(ByVal pintSignalPadID_1 As Integer, ByVal pintSignalPadID_2 As Integer, ByRef pStruct As CStructure)

        Dim sngConversionFactor As Single = CEngineRef.GetCurrentUnitsConversionFactor()

        Dim eTraceDirection As eTestTraceDirection = GetTraceDirection(pintSignalPadID_1)
        Dim sngSigW As Single = pStruct.Structure_W1
        Dim sngSigS As Single = pStruct.Structure_S1
        Dim intSigLayer As Integer = pStruct.SignalLayer1

        '******************************************************************************************
        '** Derived from Signal PadPosition 1 and 2
        Dim ppntSignalPadPosition_1 As PointF = GetSignalPadPosition(pintSignalPadID_1)
        Dim ppntSignalPadPosition_2 As PointF = GetSignalPadPosition(pintSignalPadID_2)
        Dim sngUpperY As Single = ppntSignalPadPosition_1.Y
        Dim sngHalfSpaceBetweenPads As Single = CEngineRef.STYLE_INGUN_SpaceBetweenPads / 2


        '************************************************************************************
        Dim h As PointF = Get_AngledTrace_EndPointOffset(sngSigW, sngSigS)
        Dim ppntSigTraceStart1, ppntSigTraceEnd1, ppntSigTraceStart2, ppntSigTraceEnd2 As PointF
        Dim ppntSigTraceStart1_Angled, ppntSigTraceEnd1_Angled, ppntSigTraceStart2_Angled, ppntSigTraceEnd2_Angled As PointF
        ' h comes from a 45-degree triangle whose adjacent side is SpaceBetweenPads - W1/2 - S1/2.
        ' Pad 1 moves +h.Y and pad 2 moves -h.Y; since pad 2 sits two spacings beyond pad 1, the
        ' straight runs end up W1 + S1 apart centre to centre, straddling the middle row, provided
        ' the triangle's SideB returns the side supplied.
        If eTraceDirection = eTestTraceDirection.LeftToRight Then
            ppntSigTraceStart1 = ppntSignalPadPosition_1
            ' For example, with spacing 100, W1 6 and S1 8 the side is 93, so pads at Y 40 and 240
            ' bend to Y 133 and 147, which are 14 apart around the middle row at Y 140.
            ppntSigTraceEnd1 = New PointF(ppntSignalPadPosition_1.X + h.X, ppntSignalPadPosition_1.Y + h.Y)

            ppntSigTraceStart2 = ppntSignalPadPosition_2
            ppntSigTraceEnd2 = New PointF(ppntSignalPadPosition_2.X + h.X, ppntSignalPadPosition_2.Y - h.Y)


            '**** Angled portion separate to user-defined setting length
            ppntSigTraceStart1_Angled = ppntSigTraceEnd1
            ' The straight run ends TestTraceLength from the pad in X, so the pair reaches as far
            ' across as a single-ended trace.
            ppntSigTraceEnd1_Angled = New PointF(ppntSignalPadPosition_1.X + CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition_1.Y + h.Y)

            ppntSigTraceStart2_Angled = ppntSigTraceEnd2
            ppntSigTraceEnd2_Angled = New PointF(ppntSignalPadPosition_2.X + CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition_2.Y - h.Y)

        ElseIf eTraceDirection = eTestTraceDirection.RightToLeft Then
            ppntSigTraceStart1 = ppntSignalPadPosition_1
            ppntSigTraceEnd1 = New PointF(ppntSignalPadPosition_1.X - h.X, ppntSignalPadPosition_1.Y + h.Y)

            ppntSigTraceStart2 = ppntSignalPadPosition_2
            ppntSigTraceEnd2 = New PointF(ppntSignalPadPosition_2.X - h.X, ppntSignalPadPosition_2.Y - h.Y)


            '**** Angled portion separate to user-defined setting length
            ppntSigTraceStart1_Angled = ppntSigTraceEnd1
            ppntSigTraceEnd1_Angled = New PointF(ppntSignalPadPosition_1.X - CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition_1.Y + h.Y)

            ppntSigTraceStart2_Angled = ppntSigTraceEnd2
            ppntSigTraceEnd2_Angled = New PointF(ppntSignalPadPosition_2.X - CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition_2.Y - h.Y)

        End If
        '**** 1. Generate Traces for Structure 1 (Main)
        CEngineRef.AddTrace(pStruct.Structure_ID, ppntSigTraceStart1, ppntSigTraceEnd1, _
                    sngSigW, intSigLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        CEngineRef.AddTrace(pStruct.Structure_ID, ppntSigTraceStart2, ppntSigTraceEnd2, _
                    sngSigW, intSigLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        ' The second set of segments continues each trace horizontally at its bent Y.
        CEngineRef.AddTrace(pStruct.Structure_ID, ppntSigTraceStart1_Angled, ppntSigTraceEnd1_Angled, _
                   sngSigW, intSigLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        CEngineRef.AddTrace(pStruct.Structure_ID, ppntSigTraceStart2_Angled, ppntSigTraceEnd2_Angled, _
                    sngSigW, intSigLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        '**** Update SignalPad with Structure Assignments
        FlagSignalPadToStructureID(pintSignalPadID_1, pStruct.Structure_ID, intSigLayer)
        ' Both pads carry the same structure ID; DifferntialStructureExists relies on that
        ' equality to recognise a pair.
        FlagSignalPadToStructureID(pintSignalPadID_2, pStruct.Structure_ID, intSigLayer)


        '**** 2. Generate Impedance Text
        GenerateImpedanceText_Differential(intSigLayer, pStruct.Structure_ID, pStruct.TargetImpedance, pStruct.TargetTolerance, pintSignalPadID_1, pintSignalPadID_2, ppntSignalPadPosition_1, ppntSignalPadPosition_2)


    End Sub

    ''' <summary>
    ''' Lays out the pair exactly as Generate_Differential_Structure, but wraps each of the four
    ''' segments in its own round anti-trace of W1 + 2 * D1. It then clears one wider band along the
    ''' coupled run, so the copper between and beside the two parallel traces is removed.
    ''' </summary>
    Private Sub Generate_Differential_CoplanarWG_Structure(ByVal pintSignalPadID_1 As Integer, ByVal pintSignalPadID_2 As Integer, ByRef pStruct As CStructure)

        Dim sngConversionFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor()

        Dim eTraceDirection As eTestTraceDirection = GetTraceDirection(pintSignalPadID_1)
        Dim sngSigW As Single = pStruct.Structure_W1
        Dim sngSigS As Single = pStruct.Structure_S1
        Dim sngSigGap As Single = pStruct.Structure_D1

        Dim sngSigTraceDimension_Antipad As Single = sngSigW + (sngSigGap * 2)
        ' 2 * W1 + S1 + 2 * D1 spans both traces, the space between them, and D1 past each outer
        ' edge; for example, W1 6, S1 8 and D1 5 give 30.
        Dim sngSigTraceMaskBetweenTraces As Single = (sngSigW * 2) + (sngSigS) + (sngSigGap * 2)
        Dim intSigLayer As Integer = pStruct.SignalLayer1

        '******************************************************************************************
        '** Derived from Signal PadPosition 1 and 2
        Dim ppntSignalPadPosition_1 As PointF = GetSignalPadPosition(pintSignalPadID_1)
        Dim ppntSignalPadPosition_2 As PointF = GetSignalPadPosition(pintSignalPadID_2)
        ' Pad 1's Y plus one spacing is the middle row, which is the centre line of the coupled
        ' run because PadID_1 is the lower pad.
        Dim sngUpperY As Single = ppntSignalPadPosition_1.Y + CEngineRef.STYLE_INGUN_SpaceBetweenPads   '** Y for the top edge of the anti-pad/mask band.


        '************************************************************************************
        Dim h As PointF = Get_AngledTrace_EndPointOffset(sngSigW, sngSigS)
        Dim ppntSigTraceStart1, ppntSigTraceEnd1, ppntSigTraceStart2, ppntSigTraceEnd2 As PointF
        Dim ppntSigTraceStart1_Angled, ppntSigTraceEnd1_Angled, ppntSigTraceStart2_Angled, ppntSigTraceEnd2_Angled As PointF
        If eTraceDirection = eTestTraceDirection.LeftToRight Then
            ppntSigTraceStart1 = ppntSignalPadPosition_1
            ppntSigTraceEnd1 = New PointF(ppntSignalPadPosition_1.X + h.X, ppntSignalPadPosition_1.Y + h.Y)

            ppntSigTraceStart2 = ppntSignalPadPosition_2
            ppntSigTraceEnd2 = New PointF(ppntSignalPadPosition_2.X + h.X, ppntSignalPadPosition_2.Y - h.Y)

            '**** Angled portion separate to user-defined setting length
            ppntSigTraceStart1_Angled = ppntSigTraceEnd1
            ppntSigTraceEnd1_Angled = New PointF(ppntSignalPadPosition_1.X + CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition_1.Y + h.Y)

            ppntSigTraceStart2_Angled = ppntSigTraceEnd2
            ppntSigTraceEnd2_Angled = New PointF(ppntSignalPadPosition_2.X + CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition_2.Y - h.Y)

        ElseIf eTraceDirection = eTestTraceDirection.RightToLeft Then
            ppntSigTraceStart1 = ppntSignalPadPosition_1
            ppntSigTraceEnd1 = New PointF(ppntSignalPadPosition_1.X - h.X, ppntSignalPadPosition_1.Y + h.Y)

            ppntSigTraceStart2 = ppntSignalPadPosition_2
            ppntSigTraceEnd2 = New PointF(ppntSignalPadPosition_2.X - h.X, ppntSignalPadPosition_2.Y - h.Y)

            '**** Angled portion separate to user-defined setting length
            ppntSigTraceStart1_Angled = ppntSigTraceEnd1
            ppntSigTraceEnd1_Angled = New PointF(ppntSignalPadPosition_1.X - CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition_1.Y + h.Y)

            ppntSigTraceStart2_Angled = ppntSigTraceEnd2
            ppntSigTraceEnd2_Angled = New PointF(ppntSignalPadPosition_2.X - CEngineRef.STYLE_INGUN_TestTraceLength, ppntSignalPadPosition_2.Y - h.Y)

        End If
        '**** 2.Generate AntiPad First
        CEngineRef.AddAntiTrace(ppntSigTraceStart1, ppntSigTraceEnd1, sngSigTraceDimension_Antipad, intSigLayer, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
        ' Each segment's anti-trace is added just before its copper trace.
        CEngineRef.AddTrace(pStruct.Structure_ID, ppntSigTraceStart1, ppntSigTraceEnd1, sngSigW, intSigLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        CEngineRef.AddAntiTrace(ppntSigTraceStart2, ppntSigTraceEnd2, sngSigTraceDimension_Antipad, intSigLayer, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
        CEngineRef.AddTrace(pStruct.Structure_ID, ppntSigTraceStart2, ppntSigTraceEnd2, sngSigW, intSigLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        CEngineRef.AddAntiTrace(ppntSigTraceStart1_Angled, ppntSigTraceEnd1_Angled, sngSigTraceDimension_Antipad, intSigLayer, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
        CEngineRef.AddTrace(pStruct.Structure_ID, ppntSigTraceStart1_Angled, ppntSigTraceEnd1_Angled, sngSigW, intSigLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        CEngineRef.AddAntiTrace(ppntSigTraceStart2_Angled, ppntSigTraceEnd2_Angled, sngSigTraceDimension_Antipad, intSigLayer, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
        CEngineRef.AddTrace(pStruct.Structure_ID, ppntSigTraceStart2_Angled, ppntSigTraceEnd2_Angled, sngSigW, intSigLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        ' The band starts beyond the diagonal's end by the band width divided by 2.5, in the trace
        ' direction (12 for a width of 30), and ends where the straight runs end.
        Dim ppntStartPoint As PointF = New PointF(ppntSigTraceStart1_Angled.X + If(eTraceDirection = eTestTraceDirection.RightToLeft, -1.0F, 1.0F) * (sngSigTraceMaskBetweenTraces / 2.5), sngUpperY)
        Dim ppntEndPoint As PointF = New PointF(ppntSigTraceEnd1_Angled.X, sngUpperY)
        CEngineRef.AddAntiTrace(ppntStartPoint, ppntEndPoint, sngSigTraceMaskBetweenTraces, intSigLayer, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)

        '**** Update SignalPad with Structure Assignments
        FlagSignalPadToStructureID(pintSignalPadID_1, pStruct.Structure_ID, intSigLayer)
        FlagSignalPadToStructureID(pintSignalPadID_2, pStruct.Structure_ID, intSigLayer)

        GenerateImpedanceText_Differential(intSigLayer, pStruct.Structure_ID, pStruct.TargetImpedance, pStruct.TargetTolerance, pintSignalPadID_1, pintSignalPadID_2, ppntSignalPadPosition_1, ppntSignalPadPosition_2)

    End Sub

    ''' <summary>
    ''' Returns the X and Y travel of a differential trace's diagonal, from a 45-degree triangle
    ''' whose adjacent side is the pad spacing minus half the trace width and half the trace
    ''' spacing. The Y travel is what brings the two traces to W1 + S1 apart; once W1 + S1 reaches
    ''' twice SpaceBetweenPads, that side is zero or negative.
    ''' </summary>
    Private Function Get_AngledTrace_EndPointOffset(ByVal psngW1 As Single, ByVal psngS1 As Single) As PointF

        Dim oTriangle As New CTrig2
        Dim sngSideB As Single = CEngineRef.STYLE_INGUN_SpaceBetweenPads - (psngW1 / 2) - (psngS1 / 2)

        oTriangle.Calc_Triangle_With_AngleA_AdjSideB(45, sngSideB)

        Dim ppnt As New PointF(oTriangle.Get_SideA, oTriangle.Get_SideB)

        Return ppnt
    End Function

    ''' <summary>
    ''' Returns 0 (label on the first layer) for pads 1, 3, 5, 7, 10, 12, 14 and 16, and 1 (label on
    ''' the last layer) for 2, 4, 6, 8, 9, 11, 13 and 15. This matches the pads each launch side's
    ''' search hands out, so a structure's label lands on the surface it was launched from. Any
    ''' other ID falls through as 0.
    ''' </summary>
    Private Function WhichSideToLabelText(ByVal pintSignalPadID As Integer) As Integer
        Dim intWhichSide As Integer
        '* 0 - Top-Layer
        If pintSignalPadID = 1 OrElse pintSignalPadID = 3 OrElse pintSignalPadID = 5 OrElse pintSignalPadID = 7 OrElse _
           pintSignalPadID = 16 OrElse pintSignalPadID = 14 OrElse pintSignalPadID = 12 OrElse pintSignalPadID = 10 Then
            intWhichSide = 0
        End If
        '* 1 - Bottom-Layer
        If pintSignalPadID = 8 OrElse pintSignalPadID = 6 OrElse pintSignalPadID = 4 OrElse pintSignalPadID = 2 OrElse _
           pintSignalPadID = 9 OrElse pintSignalPadID = 11 OrElse pintSignalPadID = 13 OrElse pintSignalPadID = 15 Then
            intWhichSide = 1
        End If

        Return intWhichSide
    End Function

    ''' <summary>
    ''' Odd IDs report ODD and even IDs EVEN; for a negative odd ID, Mod gives -1, which reads as
    ''' EVEN.
    ''' </summary>
    Private Function SignalID_IsOddOrEven(ByVal pintSignalID As Integer) As ePARITY
        If pintSignalID Mod 2 > 0 Then
            Return ePARITY.ODD 'LEFT
        Else
            Return ePARITY.EVEN 'RIGHT
        End If
    End Function

    ''' <summary>
    ''' Builds the label for a single-ended structure (layer, plus optional impedance and tolerance)
    ''' and places it with a pointer arrow beside the pad's ground pad, outward of the column. The
    ''' label is drawn only on the first layer for top-side pads, or mirrored on the last layer for
    ''' bottom-side pads, and only when that surface's text switch is on.
    ''' </summary>
    Private Sub GenerateImpedanceText_SingleEnded(ByVal pintLayer As Integer, ByVal pintStructureID As Integer, ByVal psngImpedance As Single, ByVal psngTolerance As Single, ByVal pintSignalPadID As Integer, ByVal ppntSignalPadPosition As PointF)
        Dim ppntGroundPadPosition As PointF
        Dim ppntGroundPadTopEdge As PointF
        ' Arrow geometry scales with the ground pad size G: the tail is G/2, and the head
        ' half-width and head length are each 0.2G; G = 40, for example, gives a tail of 20 and a
        ' head of 8 by 8.
        Dim sngHalfGroundPadSize As Single = CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2
        Dim sngGap_End As Single = sngHalfGroundPadSize * 0.4
        Dim sngGap_Before As Single = sngHalfGroundPadSize * 0.4

        ' The arrow tip sits 0.3G beyond the ground pad's outer edge.
        Dim sngArrowTailLength As Single = CEngineRef.STYLE_INGUN_Ground_Pad_Size * 0.3

        Dim strLayer As String = "L" & pintLayer
        Dim strImpedance As String = psngImpedance & "Ω"
        Dim strTolerance As String = "(+/-" & psngTolerance & "%)"
        Dim strLine_1 As String = ""
        Dim strLine_2 As String = ""
        Dim bShowImpedance_And_Tolerance As Boolean = False

        '** 1. Layer Only
        strLine_1 = strLine_1 & strLayer
        '** 2. Optional 
        If CEngineRef.STYLE_INGUN_ImpedanceText_ShowImpedance = True Then
            strLine_1 = strLine_1 & " " & strImpedance
        End If
        ' A second line exists only when both impedance and tolerance are shown, and that flag
        ' selects the two-line positions below.
        If CEngineRef.STYLE_INGUN_ImpedanceText_ShowTolerance = True Then
            '****** Impedance AND Tolerance both Show .. there is a separation
            If CEngineRef.STYLE_INGUN_ImpedanceText_ShowImpedance = True Then
                strLine_2 = strTolerance
                bShowImpedance_And_Tolerance = True
            Else
                '** Tolerance Only, no Impedance .. no separation
                strLine_1 = strLine_1 & strTolerance
                bShowImpedance_And_Tolerance = False
            End If
        End If
        '** Variables Applicable to BOTH - Refers to First & Last Layers above
        Dim ppntTextOrigin_1 As PointF
        Dim ppntTextOrigin_2 As PointF

        Dim intWhichSide As Integer = WhichSideToLabelText(pintSignalPadID)
        Dim sngSpaceBetweenSigPads_Half As Single = CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2


        '** Text Strings
        Dim szLine1 As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strLine_1, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)
        Dim szLine2 As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strLine_2, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)

        '** Slot Line reliant-placement
        Dim ppntSlotLineOrigin As PointF


        ' IDs up to 8 are the left column and IDs from 9 up the right; the label always goes
        ' outward, left of a left pad and right of a right pad.
        If pintSignalPadID <= 8 Then
            If SignalID_IsOddOrEven(pintSignalPadID) = ePARITY.ODD Then
                '** Test 1-8 Left side ODD
                ppntSlotLineOrigin = New PointF(ppntSignalPadPosition.X - CEngineRef.STYLE_INGUN_SpaceBetweenPads, ppntSignalPadPosition.Y)
                ' The slot-line origin equals the ground pad centre, because each signal pad sits
                ' one spacing inward from its ground pad. The point named as the ground pad
                ' position is the arrow tip, 0.8G outward of that centre, and the top edge is G/2
                ' further out, where the tail ends. With G = 40 and ground X 100, the tip is at 68
                ' and the tail ends at 48.
                ppntGroundPadPosition = New PointF(ppntSlotLineOrigin.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2) - sngArrowTailLength, ppntSlotLineOrigin.Y)
                ppntGroundPadTopEdge = New Point(ppntGroundPadPosition.X - sngHalfGroundPadSize, ppntGroundPadPosition.Y)

                If bShowImpedance_And_Tolerance = True Then
                    '***** BOTH Impedance and Tolerance Show
                    '*** Line 1
                    ppntTextOrigin_1 = New PointF(ppntSlotLineOrigin.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2) - szLine1.Width, ppntSlotLineOrigin.Y + (szLine1.Height / 2))
                    '*** Line 2
                    ppntTextOrigin_2 = New PointF(ppntSlotLineOrigin.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2) - szLine2.Width, ppntSlotLineOrigin.Y - (szLine2.Height / 2))
                Else
                    '*** SINGLE LINE
                    ppntTextOrigin_1 = New PointF(ppntGroundPadTopEdge.X - szLine1.Width, ppntSlotLineOrigin.Y - (szLine1.Height / 2))
                End If

            ElseIf SignalID_IsOddOrEven(pintSignalPadID) = ePARITY.EVEN Then
                '** Test 1-8 Left side EVEN
                ppntSlotLineOrigin = New PointF(ppntSignalPadPosition.X - CEngineRef.STYLE_INGUN_SpaceBetweenPads, ppntSignalPadPosition.Y)
                ppntGroundPadPosition = New PointF(ppntSlotLineOrigin.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2) - sngArrowTailLength, ppntSlotLineOrigin.Y)
                ppntGroundPadTopEdge = New Point(ppntGroundPadPosition.X - sngHalfGroundPadSize, ppntGroundPadPosition.Y)

                If bShowImpedance_And_Tolerance = True Then
                    '***** BOTH Impedance and Tolerance Show
                    '*** Line 1
                    ppntTextOrigin_1 = New PointF(ppntSlotLineOrigin.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2) - szLine1.Width, ppntSlotLineOrigin.Y - (szLine1.Height / 2))
                    '*** Line 2
                    ppntTextOrigin_2 = New PointF(ppntSlotLineOrigin.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2) - szLine2.Width, ppntSlotLineOrigin.Y - (szLine2.Height * 1.5))
                Else
                    '*** SINGLE LINE
                    ppntTextOrigin_1 = New PointF(ppntGroundPadTopEdge.X - szLine1.Width, ppntSlotLineOrigin.Y - (szLine1.Height / 2))
                End If
            End If

        ElseIf pintSignalPadID >= 9 Then
            ' The right column mirrors the left in X: the arrow tip is 0.8G right of the ground
            ' centre, single-line text starts at the tail end 1.3G right, and two-line text starts
            ' 2G right. Here even pads take the lower two-line placement and odd pads the
            ' straddling one.
            If SignalID_IsOddOrEven(pintSignalPadID) = ePARITY.EVEN Then
                '** Test 9-16 Right side EVEN
                ppntSlotLineOrigin = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE_INGUN_SpaceBetweenPads, ppntSignalPadPosition.Y)
                ppntGroundPadPosition = New PointF(ppntSlotLineOrigin.X + (CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2) + sngArrowTailLength, ppntSlotLineOrigin.Y)
                ppntGroundPadTopEdge = New Point(ppntGroundPadPosition.X + sngHalfGroundPadSize, ppntGroundPadPosition.Y)

                If bShowImpedance_And_Tolerance = True Then
                    '***** BOTH Impedance and Tolerance Show
                    '*** Line 1
                    ppntTextOrigin_1 = New PointF(ppntSlotLineOrigin.X + (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2), ppntSlotLineOrigin.Y - (szLine1.Height / 2))
                    '*** Line 2
                    ppntTextOrigin_2 = New PointF(ppntSlotLineOrigin.X + (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2), ppntSlotLineOrigin.Y - (szLine2.Height * 1.5))
                Else
                    '*** SINGLE LINE
                    ppntTextOrigin_1 = New PointF(ppntGroundPadTopEdge.X, ppntSlotLineOrigin.Y - (szLine1.Height / 2))
                End If


            ElseIf SignalID_IsOddOrEven(pintSignalPadID) = ePARITY.ODD Then
                '** Test 9-16 Right side ODD
                ppntSlotLineOrigin = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE_INGUN_SpaceBetweenPads, ppntSignalPadPosition.Y)
                ppntGroundPadPosition = New PointF(ppntSlotLineOrigin.X + (CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2) + sngArrowTailLength, ppntSlotLineOrigin.Y)
                ppntGroundPadTopEdge = New Point(ppntGroundPadPosition.X + sngHalfGroundPadSize, ppntGroundPadPosition.Y)

                If bShowImpedance_And_Tolerance = True Then
                    '***** BOTH Impedance and Tolerance Show
                    '*** Line 1
                    ppntTextOrigin_1 = New PointF(ppntSlotLineOrigin.X + (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2), ppntSlotLineOrigin.Y + (szLine1.Height / 2))
                    '*** Line 2
                    ppntTextOrigin_2 = New PointF(ppntSlotLineOrigin.X + (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2), ppntSlotLineOrigin.Y - (szLine2.Height / 2))
                Else
                    '*** SINGLE LINE
                    ppntTextOrigin_1 = New PointF(ppntGroundPadTopEdge.X, ppntSlotLineOrigin.Y - (szLine1.Height / 2))
                End If

            End If
        End If

        ' The arrow and its text always go on the same surface layer; the two branches differ only
        ' in whether a second text line is drawn.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True AndAlso intWhichSide = 0 Then
            If bShowImpedance_And_Tolerance = True Then
                Generate_SingleEnded_ArrowLines(pintSignalPadID, ppntGroundPadPosition, pintStructureID, CEngineRef.StackupRef.FirstLayerNumber(), sngHalfGroundPadSize, sngGap_End, sngGap_Before)
                GenerateGerberStringLines(ppntTextOrigin_1, strLine_1, pintStructureID, CEngineRef.StackupRef.FirstLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
                GenerateGerberStringLines(ppntTextOrigin_2, strLine_2, pintStructureID, CEngineRef.StackupRef.FirstLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
            Else
                Generate_SingleEnded_ArrowLines(pintSignalPadID, ppntGroundPadPosition, pintStructureID, CEngineRef.StackupRef.FirstLayerNumber(), sngHalfGroundPadSize, sngGap_End, sngGap_Before)
                GenerateGerberStringLines(ppntTextOrigin_1, strLine_1, pintStructureID, CEngineRef.StackupRef.FirstLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
            End If
        End If
        ' Last-layer labels use the reversed writer, which mirrors the glyphs; the arrow lines are
        ' drawn without mirroring.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True AndAlso intWhichSide = 1 Then
            If bShowImpedance_And_Tolerance = True Then
                Generate_SingleEnded_ArrowLines(pintSignalPadID, ppntGroundPadPosition, pintStructureID, CEngineRef.StackupRef.LastLayerNumber(), sngHalfGroundPadSize, sngGap_End, sngGap_Before)
                GenerateGerberStringLines_Reversed(ppntTextOrigin_1, strLine_1, pintStructureID, CEngineRef.StackupRef.LastLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
                GenerateGerberStringLines_Reversed(ppntTextOrigin_2, strLine_2, pintStructureID, CEngineRef.StackupRef.LastLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
            Else
                Generate_SingleEnded_ArrowLines(pintSignalPadID, ppntGroundPadPosition, pintStructureID, CEngineRef.StackupRef.LastLayerNumber(), sngHalfGroundPadSize, sngGap_End, sngGap_Before)
                GenerateGerberStringLines_Reversed(ppntTextOrigin_1, strLine_1, pintStructureID, CEngineRef.StackupRef.LastLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds one Gerber string of three lines that all start at the tip: two head strokes and a
    ''' tail. On left pads they extend toward -X, so the arrow points +X at the ground pad; on right
    ''' pads they extend toward +X. Callers pass a tail of G/2 and a head half-width and head length
    ''' of 0.2G.
    ''' </summary>
    Private Sub Generate_SingleEnded_ArrowLines(ByVal pintSignalPadID As Integer, ByVal ppntArrow_StartPosition As PointF, ByVal pintStructureID As Integer, ByVal pintLayer As Integer, _
                                                ByVal psngArrowTailLength As Single, ByVal psngArrowHeadWidth As Single, ByVal psngArrowHeadLength As Single)

        Dim aListOfArrowLines As New ArrayList
        If pintSignalPadID <= 8 Then
            '************** Left Side *********************
            Dim oArrowLine1 As New CGerberCharFontLine(ppntArrow_StartPosition, New PointF(ppntArrow_StartPosition.X - psngArrowHeadLength, ppntArrow_StartPosition.Y - psngArrowHeadWidth))
            Dim oArrowLine2 As New CGerberCharFontLine(ppntArrow_StartPosition, New PointF(ppntArrow_StartPosition.X - psngArrowHeadLength, ppntArrow_StartPosition.Y + psngArrowHeadWidth))
            Dim oArrowLine3 As New CGerberCharFontLine(ppntArrow_StartPosition, New PointF(ppntArrow_StartPosition.X - psngArrowTailLength, ppntArrow_StartPosition.Y))
            aListOfArrowLines.Add(oArrowLine1)
            aListOfArrowLines.Add(oArrowLine2)
            aListOfArrowLines.Add(oArrowLine3)

            ' The string number is one past the engine's current string count, so it is read
            ' immediately before the string is added.
            Dim intArrowNumber As Integer = CEngineRef.GerberStringList.Count + 1
            '********** Determine the Text Draw Mode type 
            Dim eTextDrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE
            ' Arrows on signal layers, or mixed layers processed as signal, are drawn positive and
            ' those on plane layers negative; a layer that is neither keeps the POSITIVE default.
            If CEngineRef.IsSignalLayer(pintLayer) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(pintLayer) = True Then
                eTextDrawMode = eTEXT_DRAW_MODE.POSITIVE
            ElseIf CEngineRef.IsPlaneLayer(pintLayer) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pintLayer) = True Then
                eTextDrawMode = eTEXT_DRAW_MODE.NEGATIVE
            End If

            Dim oPropsVarArrow As New CCouponGerberString(intArrowNumber, pintStructureID, eTEXTTYPE.IMPEDANCE_TEXT_ARROW, aListOfArrowLines, CEngineRef.STYLE_INGUN_ImpedanceTextStrokeSize, pintLayer, eTextDrawMode)
            CEngineRef.AddGerberString_And_Lines(oPropsVarArrow)

        ElseIf pintSignalPadID >= 9 Then
            '************** Right Side *********************
            Dim oArrowLine1 As New CGerberCharFontLine(ppntArrow_StartPosition, New PointF(ppntArrow_StartPosition.X + psngArrowHeadLength, ppntArrow_StartPosition.Y - psngArrowHeadWidth))
            Dim oArrowLine2 As New CGerberCharFontLine(ppntArrow_StartPosition, New PointF(ppntArrow_StartPosition.X + psngArrowHeadLength, ppntArrow_StartPosition.Y + psngArrowHeadWidth))
            Dim oArrowLine3 As New CGerberCharFontLine(ppntArrow_StartPosition, New PointF(ppntArrow_StartPosition.X + psngArrowTailLength, ppntArrow_StartPosition.Y))
            aListOfArrowLines.Add(oArrowLine1)
            aListOfArrowLines.Add(oArrowLine2)
            aListOfArrowLines.Add(oArrowLine3)

            Dim intArrowNumber As Integer = CEngineRef.GerberStringList.Count + 1
            '********** Determine the Text Draw Mode type 
            Dim eTextDrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE
            If CEngineRef.IsSignalLayer(pintLayer) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(pintLayer) = True Then
                eTextDrawMode = eTEXT_DRAW_MODE.POSITIVE
            ElseIf CEngineRef.IsPlaneLayer(pintLayer) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pintLayer) = True Then
                eTextDrawMode = eTEXT_DRAW_MODE.NEGATIVE
            End If

            Dim oPropsVarArrow As New CCouponGerberString(intArrowNumber, pintStructureID, eTEXTTYPE.IMPEDANCE_TEXT_ARROW, aListOfArrowLines, CEngineRef.STYLE_INGUN_ImpedanceTextStrokeSize, pintLayer, eTextDrawMode)
            CEngineRef.AddGerberString_And_Lines(oPropsVarArrow)

        End If

    End Sub

    ''' <summary>
    ''' Draws one arrow per pad plus a line joining the two tail ends, all as a single Gerber
    ''' string, so the pair reads as one marker. Both pads must be in the same column; a pair
    ''' spanning both columns draws nothing.
    ''' </summary>
    Private Sub Generate_Differential_ArrowLines(ByVal pintSignalPadID_1 As Integer, ByVal pintSignalPadID_2 As Integer, ByVal ppntArrow_StartPosition_1 As PointF, ByVal ppntArrow_StartPosition_2 As PointF, ByVal pintStructureID As Integer, ByVal pintLayer As Integer, _
                                                 ByVal psngArrowTailLength As Single, ByVal psngArrowHeadWidth As Single, ByVal psngArrowHeadLength As Single)

        Dim aListOfArrowLines As New ArrayList

        If pintSignalPadID_1 <= 8 AndAlso pintSignalPadID_2 <= 8 Then

            Dim oArrowLine_1_1 As New CGerberCharFontLine(ppntArrow_StartPosition_1, New PointF(ppntArrow_StartPosition_1.X - psngArrowHeadLength, ppntArrow_StartPosition_1.Y - psngArrowHeadWidth))
            Dim oArrowLine_1_2 As New CGerberCharFontLine(ppntArrow_StartPosition_1, New PointF(ppntArrow_StartPosition_1.X - psngArrowHeadLength, ppntArrow_StartPosition_1.Y + psngArrowHeadWidth))
            Dim oArrowLine_1_3 As New CGerberCharFontLine(ppntArrow_StartPosition_1, New PointF(ppntArrow_StartPosition_1.X - psngArrowTailLength, ppntArrow_StartPosition_1.Y))
            aListOfArrowLines.Add(oArrowLine_1_1)
            aListOfArrowLines.Add(oArrowLine_1_2)
            aListOfArrowLines.Add(oArrowLine_1_3)

            Dim oArrowLine_2_1 As New CGerberCharFontLine(ppntArrow_StartPosition_2, New PointF(ppntArrow_StartPosition_2.X - psngArrowHeadLength, ppntArrow_StartPosition_2.Y - psngArrowHeadWidth))
            Dim oArrowLine_2_2 As New CGerberCharFontLine(ppntArrow_StartPosition_2, New PointF(ppntArrow_StartPosition_2.X - psngArrowHeadLength, ppntArrow_StartPosition_2.Y + psngArrowHeadWidth))
            Dim oArrowLine_2_3 As New CGerberCharFontLine(ppntArrow_StartPosition_2, New PointF(ppntArrow_StartPosition_2.X - psngArrowTailLength, ppntArrow_StartPosition_2.Y))
            aListOfArrowLines.Add(oArrowLine_2_1)
            aListOfArrowLines.Add(oArrowLine_2_2)
            aListOfArrowLines.Add(oArrowLine_2_3)

            ' Each tail's EndPoint is its outer end, and both pads share a ground column, so the
            ' joining line runs straight along Y at tip X minus G/2 on the left.
            Dim oConnectionLine As New CGerberCharFontLine(oArrowLine_1_3.EndPoint, oArrowLine_2_3.EndPoint)
            aListOfArrowLines.Add(oConnectionLine)


            Dim intArrowNumber As Integer = CEngineRef.GerberStringList.Count + 1

            '********** Determine the Text Draw Mode type 
            Dim eTextDrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE
            If CEngineRef.IsSignalLayer(pintLayer) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(pintLayer) = True Then
                eTextDrawMode = eTEXT_DRAW_MODE.POSITIVE
            ElseIf CEngineRef.IsPlaneLayer(pintLayer) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pintLayer) = True Then
                eTextDrawMode = eTEXT_DRAW_MODE.NEGATIVE
            End If

            Dim oPropsVarArrow As New CCouponGerberString(intArrowNumber, pintStructureID, eTEXTTYPE.IMPEDANCE_TEXT_ARROW, aListOfArrowLines, CEngineRef.STYLE_INGUN_ImpedanceTextStrokeSize, pintLayer, eTextDrawMode)
            CEngineRef.AddGerberString_And_Lines(oPropsVarArrow)

        ElseIf pintSignalPadID_1 >= 9 AndAlso pintSignalPadID_2 >= 9 Then

            Dim oArrowLine_1_1 As New CGerberCharFontLine(ppntArrow_StartPosition_1, New PointF(ppntArrow_StartPosition_1.X + psngArrowHeadLength, ppntArrow_StartPosition_1.Y - psngArrowHeadWidth))
            Dim oArrowLine_1_2 As New CGerberCharFontLine(ppntArrow_StartPosition_1, New PointF(ppntArrow_StartPosition_1.X + psngArrowHeadLength, ppntArrow_StartPosition_1.Y + psngArrowHeadWidth))
            Dim oArrowLine_1_3 As New CGerberCharFontLine(ppntArrow_StartPosition_1, New PointF(ppntArrow_StartPosition_1.X + psngArrowTailLength, ppntArrow_StartPosition_1.Y))
            aListOfArrowLines.Add(oArrowLine_1_1)
            aListOfArrowLines.Add(oArrowLine_1_2)
            aListOfArrowLines.Add(oArrowLine_1_3)

            Dim oArrowLine_2_1 As New CGerberCharFontLine(ppntArrow_StartPosition_2, New PointF(ppntArrow_StartPosition_2.X + psngArrowHeadLength, ppntArrow_StartPosition_2.Y - psngArrowHeadWidth))
            Dim oArrowLine_2_2 As New CGerberCharFontLine(ppntArrow_StartPosition_2, New PointF(ppntArrow_StartPosition_2.X + psngArrowHeadLength, ppntArrow_StartPosition_2.Y + psngArrowHeadWidth))
            Dim oArrowLine_2_3 As New CGerberCharFontLine(ppntArrow_StartPosition_2, New PointF(ppntArrow_StartPosition_2.X + psngArrowTailLength, ppntArrow_StartPosition_2.Y))
            aListOfArrowLines.Add(oArrowLine_2_1)
            aListOfArrowLines.Add(oArrowLine_2_2)
            aListOfArrowLines.Add(oArrowLine_2_3)

            Dim oConnectionLine As New CGerberCharFontLine(oArrowLine_1_3.EndPoint, oArrowLine_2_3.EndPoint)
            aListOfArrowLines.Add(oConnectionLine)


            Dim intArrowNumber As Integer = CEngineRef.GerberStringList.Count + 1

            '********** Determine the Text Draw Mode type 
            Dim eTextDrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE
            If CEngineRef.IsSignalLayer(pintLayer) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(pintLayer) = True Then
                eTextDrawMode = eTEXT_DRAW_MODE.POSITIVE
            ElseIf CEngineRef.IsPlaneLayer(pintLayer) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pintLayer) = True Then
                eTextDrawMode = eTEXT_DRAW_MODE.NEGATIVE
            End If

            Dim oPropsVarArrow As New CCouponGerberString(intArrowNumber, pintStructureID, eTEXTTYPE.IMPEDANCE_TEXT_ARROW, aListOfArrowLines, CEngineRef.STYLE_INGUN_ImpedanceTextStrokeSize, pintLayer, eTextDrawMode)
            CEngineRef.AddGerberString_And_Lines(oPropsVarArrow)
        End If

    End Sub

    ''' <summary>
    ''' Labels a differential pair. The text is built the same way as for single-ended structures,
    ''' with one arrow per pad joined at the tails, but the text is anchored on the pair's middle
    ''' row (PadID_1's row plus one spacing) at the ground-pad column rather than at either pad.
    ''' </summary>
    Private Sub GenerateImpedanceText_Differential(ByVal pintLayer As Integer, ByVal pintStructureID As Integer, ByVal psngImpedance As Single, ByVal psngTolerance As Single, ByVal pintSignalPadID_1 As Integer, ByVal pintSignalPadID_2 As Integer, ByVal ppntSignalPadPosition_1 As PointF, ByVal ppntSignalPadPosition_2 As PointF)
        Dim ppntGroundPadPosition_1 As PointF
        Dim ppntGroundPadPosition_2 As PointF
        Dim ppntGroundPadTopEdge_1 As PointF
        Dim ppntGroundPadTopEdge_2 As PointF
        ' Arrow sizes match the single-ended label: tail G/2, head half-width and length 0.2G.
        Dim sngHalfGroundPadSize As Single = CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2
        Dim sngGap_End As Single = sngHalfGroundPadSize * 0.4
        Dim sngGap_Before As Single = sngHalfGroundPadSize * 0.4
        Dim sngArrowTailLength As Single = CEngineRef.STYLE_INGUN_Ground_Pad_Size * 0.3


        '** 2. Generate Text *****************************************************
        Dim ppntTextOrigin_1 As PointF
        Dim ppntTextOrigin_2 As PointF
        Dim intWhichSide As Integer = WhichSideToLabelText(pintSignalPadID_1)    '** Can test on either PadID_1 or PadID_2..the result will be the same
        Dim sngSpaceBetweenSignalPads_AndGroundPads As Single = CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2


        Dim strLayer As String = "L" & pintLayer
        Dim strImpedance As String = psngImpedance & "Ω"
        Dim strTolerance As String = "(+/-" & psngTolerance & "%)"
        Dim strLine_1 As String = ""
        Dim strLine_2 As String = ""
        '** We need to know where to align the ImpedanceText (at the Ground Pads) depending on if showing 1 or 2 lines.
        Dim bShowImpedance_And_Tolerance As Boolean = False

        '** 1. Layer Only
        strLine_1 = strLine_1 & strLayer
        '** 2. Optional 
        If CEngineRef.STYLE_INGUN_ImpedanceText_ShowImpedance = True Then
            strLine_1 = strLine_1 & " " & strImpedance
        End If
        If CEngineRef.STYLE_INGUN_ImpedanceText_ShowTolerance = True Then
            '****** Impedance AND Tolerance both Show .. there is a separation
            If CEngineRef.STYLE_INGUN_ImpedanceText_ShowImpedance = True Then
                strLine_2 = strTolerance
                bShowImpedance_And_Tolerance = True
            Else
                '** Tolerance Only, no Impedance .. no separation
                strLine_1 = strLine_1 & strTolerance
                bShowImpedance_And_Tolerance = False
            End If
        End If


        '** Text Strings
        Dim szLine1 As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strLine_1, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)
        Dim szLine2 As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strLine_2, CEngineRef.STYLE_INGUN_ImpedanceTextSize, CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing)

        Dim ppntSlotLineOrigin_1, ppntSlotLineOrigin_2 As PointF

        ' With both pads on the left, each arrow tip sits 0.8G left of its own ground centre, and
        ' the text anchor is the ground column on the middle row.
        If pintSignalPadID_1 <= 8 AndAlso pintSignalPadID_2 <= 8 Then
            '******************************
            ppntSlotLineOrigin_1 = New PointF(ppntSignalPadPosition_1.X - CEngineRef.STYLE_INGUN_SpaceBetweenPads, ppntSignalPadPosition_1.Y)
            ppntSlotLineOrigin_2 = New PointF(ppntSignalPadPosition_2.X - CEngineRef.STYLE_INGUN_SpaceBetweenPads, ppntSignalPadPosition_2.Y)

            ' For example, pads 1 and 3 with spacing 100 put the anchor on pad 2's row at the
            ' ground X.
            Dim ppntSignalPadPosition As New PointF(ppntSignalPadPosition_1.X - CEngineRef.STYLE_INGUN_SpaceBetweenPads, ppntSignalPadPosition_1.Y + CEngineRef.STYLE_INGUN_SpaceBetweenPads)

            ppntGroundPadPosition_1 = New PointF(ppntSlotLineOrigin_1.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2) - sngArrowTailLength, ppntSlotLineOrigin_1.Y)
            ppntGroundPadTopEdge_1 = New Point(ppntGroundPadPosition_1.X - sngHalfGroundPadSize, ppntGroundPadPosition_1.Y)

            ppntGroundPadPosition_2 = New PointF(ppntSlotLineOrigin_2.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2) - sngArrowTailLength, ppntSlotLineOrigin_2.Y)
            ppntGroundPadTopEdge_2 = New Point(ppntGroundPadPosition_2.X - sngHalfGroundPadSize, ppntGroundPadPosition_2.Y)


            If bShowImpedance_And_Tolerance = True Then
                '***** BOTH Impedance and Tolerance Show
                '*** Line 1
                ppntTextOrigin_1 = New PointF(ppntSignalPadPosition.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2) - szLine1.Width, ppntSignalPadPosition.Y)
                '*** Line 2
                ppntTextOrigin_2 = New PointF(ppntSignalPadPosition.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2) - szLine2.Width, ppntSignalPadPosition.Y - szLine2.Height)
            Else
                '*** SINGLE LINE
                ppntTextOrigin_1 = New PointF(ppntSignalPadPosition.X - (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2) - szLine1.Width, ppntSignalPadPosition.Y - (szLine1.Height / 2))
            End If

        ElseIf pintSignalPadID_1 >= 9 AndAlso pintSignalPadID_2 >= 9 Then
            '******************************
            ppntSlotLineOrigin_1 = New PointF(ppntSignalPadPosition_1.X + CEngineRef.STYLE_INGUN_SpaceBetweenPads, ppntSignalPadPosition_1.Y)
            ppntSlotLineOrigin_2 = New PointF(ppntSignalPadPosition_2.X + CEngineRef.STYLE_INGUN_SpaceBetweenPads, ppntSignalPadPosition_2.Y)

            Dim ppntSignalPadPosition As New PointF(ppntSignalPadPosition_1.X + CEngineRef.STYLE_INGUN_SpaceBetweenPads, ppntSignalPadPosition_1.Y + CEngineRef.STYLE_INGUN_SpaceBetweenPads)

            ppntGroundPadPosition_1 = New PointF(ppntSlotLineOrigin_1.X + (CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2) + sngArrowTailLength, ppntSlotLineOrigin_1.Y)
            ppntGroundPadTopEdge_1 = New Point(ppntGroundPadPosition_1.X + sngHalfGroundPadSize, ppntGroundPadPosition_1.Y)

            ppntGroundPadPosition_2 = New PointF(ppntSlotLineOrigin_2.X + (CEngineRef.STYLE_INGUN_Ground_Pad_Size / 2) + sngArrowTailLength, ppntSlotLineOrigin_2.Y)
            ppntGroundPadTopEdge_2 = New Point(ppntGroundPadPosition_2.X + sngHalfGroundPadSize, ppntGroundPadPosition_2.Y)


            If bShowImpedance_And_Tolerance = True Then
                '***** BOTH Impedance and Tolerance Show
                '*** Line 1
                ppntTextOrigin_1 = New PointF(ppntSignalPadPosition.X + (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2), ppntSignalPadPosition.Y)

                '*** Line 2
                ppntTextOrigin_2 = New PointF(ppntSignalPadPosition.X + (CEngineRef.STYLE_INGUN_Ground_Pad_Size * 2), ppntSignalPadPosition.Y - szLine1.Height)

            Else

                '*** SINGLE LINE
                ppntTextOrigin_1 = New PointF(ppntGroundPadTopEdge_1.X, ppntSignalPadPosition.Y - (szLine1.Height / 2))
            End If
        End If

        ' Pad 1's side selects the layer, as for single-ended labels.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True AndAlso intWhichSide = 0 Then
            If bShowImpedance_And_Tolerance = True Then
                Generate_Differential_ArrowLines(pintSignalPadID_1, pintSignalPadID_2, ppntGroundPadPosition_1, ppntGroundPadPosition_2, pintStructureID, CEngineRef.StackupRef.FirstLayerNumber(), sngHalfGroundPadSize, sngGap_End, sngGap_Before)
                GenerateGerberStringLines(ppntTextOrigin_1, strLine_1, pintStructureID, CEngineRef.StackupRef.FirstLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
                GenerateGerberStringLines(ppntTextOrigin_2, strLine_2, pintStructureID, CEngineRef.StackupRef.FirstLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
            Else
                Generate_Differential_ArrowLines(pintSignalPadID_1, pintSignalPadID_2, ppntGroundPadPosition_1, ppntGroundPadPosition_2, pintStructureID, CEngineRef.StackupRef.FirstLayerNumber(), sngHalfGroundPadSize, sngGap_End, sngGap_Before)
                GenerateGerberStringLines(ppntTextOrigin_1, strLine_1, pintStructureID, CEngineRef.StackupRef.FirstLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
            End If
        End If
        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True AndAlso intWhichSide = 1 Then
            If bShowImpedance_And_Tolerance = True Then
                Generate_Differential_ArrowLines(pintSignalPadID_1, pintSignalPadID_2, ppntGroundPadPosition_1, ppntGroundPadPosition_2, pintStructureID, CEngineRef.StackupRef.LastLayerNumber(), sngHalfGroundPadSize, sngGap_End, sngGap_Before)
                GenerateGerberStringLines_Reversed(ppntTextOrigin_1, strLine_1, pintStructureID, CEngineRef.StackupRef.LastLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
                GenerateGerberStringLines_Reversed(ppntTextOrigin_2, strLine_2, pintStructureID, CEngineRef.StackupRef.LastLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
            Else
                Generate_Differential_ArrowLines(pintSignalPadID_1, pintSignalPadID_2, ppntGroundPadPosition_1, ppntGroundPadPosition_2, pintStructureID, CEngineRef.StackupRef.LastLayerNumber(), sngHalfGroundPadSize, sngGap_End, sngGap_Before)
                GenerateGerberStringLines_Reversed(ppntTextOrigin_1, strLine_1, pintStructureID, CEngineRef.StackupRef.LastLayerNumber(), eTEXTTYPE.IMPEDANCE_INDEX_TEXT)
            End If
        End If


    End Sub

    ''' <summary>
    ''' Turns a string into stroke lines using CouponFont glyphs and adds it as one Gerber string on
    ''' the given layer. Glyph coordinates are scaled by ImpedanceTextSize / 25 and shifted so that
    ''' each character starts (TextSize + AdditionalCharSpacing) times its index to the right of the
    ''' origin. Every call in this class, including the insertion indicators, uses the impedance
    ''' text size and stroke.
    ''' </summary>
    Public Sub GenerateGerberStringLines(ByVal ppntOrigin As PointF, _
                                     ByVal pstrText As String, _
                                     ByVal pintStructureID As Integer, _
                                     ByVal pintLayerNumber As Integer, _
                                     ByVal peTextType As eTEXTTYPE)

        '******** INSTANCE NOTES *************
        ' (Us vs Metric)
        ' [GERBER FILE UNITS]   DEPENDS ON   [PAD SIZE = 22 (int mils)]
        '           1000                               22             1000
        '******* FOR IMPEDANCE TEXT, MUST BE TO ADJUST FOR THE CHARACTER FONT SIZE TO LONG!!

        Dim aListOfStringLines As New ArrayList
        Dim aListOfThisCharLines As New ArrayList
        ' For example, text size 50 doubles the glyph coordinates, and with spacing 5 the third
        ' character (index 2) starts 110 right of the origin.
        Dim sngFontSizeConversionFactor As Single = CEngineRef.STYLE_INGUN_ImpedanceTextSize / 25
        Dim chArr() As Char = pstrText.ToCharArray()
        Dim sngMultipliedCharacterOffset As Single = 0
        ' Numbered from the engine's string count before this string is added.
        Dim intNextLine As Integer = CEngineRef.GerberStringList.Count + 1

        ' An empty string skips the loop and still adds a Gerber string with no lines.
        For ci As Integer = 0 To chArr.Length - 1

            Dim strCharacter As String = chArr(ci)
            '**** BOUNDINGBOX ****
            aListOfThisCharLines.Clear()
            aListOfThisCharLines = CEngineRef.CouponFont.Generate_Lines_For_Character(strCharacter)
            sngMultipliedCharacterOffset = (CEngineRef.STYLE_INGUN_ImpedanceTextSize + CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing) * ci
            '**** BOUNDINGBOX ****

            '**** Get the RELATIVE Line Values
            For Each oThisLine As CGerberCharFontLine In aListOfThisCharLines
                Dim sngX1, sngY1, sngX2, sngY2, sngNewX1, sngNewY1, sngNewX2, sngNewY2 As Single

                ' Each glyph line is scaled and then translated; the line objects returned by the
                ' font are modified in place and stored directly in the string.
                sngX1 = (oThisLine.StartPoint.X * sngFontSizeConversionFactor)
                sngY1 = (oThisLine.StartPoint.Y * sngFontSizeConversionFactor)
                sngX2 = (oThisLine.EndPoint.X * sngFontSizeConversionFactor)
                sngY2 = (oThisLine.EndPoint.Y * sngFontSizeConversionFactor)
                oThisLine.StartPoint = New PointF(sngX1, sngY1)
                oThisLine.EndPoint = New PointF(sngX2, sngY2)

                '* BOUNDINGBOX *
                sngNewX1 = oThisLine.StartPoint.X + (ppntOrigin.X) + sngMultipliedCharacterOffset
                sngNewY1 = oThisLine.StartPoint.Y + (ppntOrigin.Y)
                sngNewX2 = oThisLine.EndPoint.X + (ppntOrigin.X) + sngMultipliedCharacterOffset
                sngNewY2 = oThisLine.EndPoint.Y + (ppntOrigin.Y)
                oThisLine.StartPoint = New PointF(sngNewX1, sngNewY1)
                oThisLine.EndPoint = New PointF(sngNewX2, sngNewY2)

                '** Add Lines to String Collection
                aListOfStringLines.Add(oThisLine)

            Next

        Next

        '********** Determine the Text Draw Mode type 
        Dim eTextDrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE
        ' Signal or mixed-as-signal layers draw positive and plane or mixed-as-plane layers
        ' negative; any other layer keeps POSITIVE.
        If CEngineRef.IsSignalLayer(pintLayerNumber) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(pintLayerNumber) = True Then
            eTextDrawMode = eTEXT_DRAW_MODE.POSITIVE
        ElseIf CEngineRef.IsPlaneLayer(pintLayerNumber) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pintLayerNumber) = True Then
            eTextDrawMode = eTEXT_DRAW_MODE.NEGATIVE
        End If
        Dim oGerberString As New CCouponGerberString(pstrText, intNextLine, pintStructureID, peTextType, aListOfStringLines, CEngineRef.STYLE_INGUN_ImpedanceTextStrokeSize, pintLayerNumber, eTextDrawMode)

        CEngineRef.AddGerberString_And_Lines(oGerberString)

    End Sub

    ''' <summary>
    ''' Writes text for the last layer: the string is passed through CStringFunctions.Reverse, and
    ''' each glyph is flipped in X by x' = 24 - x before the same scaling and spacing as
    ''' GenerateGerberStringLines. If Reverse reverses character order, "L3" is laid out as "3L"
    ''' with each glyph flipped. The reversed string is also what the Gerber string records as its
    ''' text.
    ''' </summary>
    Public Sub GenerateGerberStringLines_Reversed(ByVal ppntOrigin As PointF, _
                                     ByVal pstrText As String, _
                                     ByVal pintStructureID As Integer, _
                                     ByVal pintLayerNumber As Integer, _
                                     ByVal peTextType As eTEXTTYPE)
        Dim intLayerNum As Integer = pintLayerNumber

        '******** INSTANCE NOTES *************
        ' (Us vs Metric)
        ' [GERBER FILE UNITS]   DEPENDS ON   [PAD SIZE = 22 (int mils)]
        '           1000                               22             1000

        '******** FOR IMPEDANCE TEXT, MUST BE TO ADJUST FOR THE CHARACTER FONT SIZE TO LONG!!
        pstrText = CStringFunctions.Reverse(pstrText)

        Dim aListOfStringLines As New ArrayList
        Dim aListOfThisCharLines As New ArrayList
        Dim sngFontSizeConversionFactor As Single = CEngineRef.STYLE_INGUN_ImpedanceTextSize / 25
        Dim chArr() As Char = pstrText.ToCharArray()
        Dim sngMultipliedCharacterOffset As Single = 0.0
        Dim intNextLine As Integer = CEngineRef.GerberStringList.Count + 1

        For ci As Integer = 0 To chArr.Length - 1

            Dim strCharacter As String = chArr(ci)


            '**** BOUNDINGBOX ***********************************************
            aListOfThisCharLines.Clear()
            aListOfThisCharLines = CEngineRef.CouponFont.Generate_Lines_For_Character(strCharacter)
            sngMultipliedCharacterOffset = (CEngineRef.STYLE_INGUN_ImpedanceTextSize + CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing) * ci
            '**** BOUNDINGBOX ****


            '**** Get the RELATIVE Line Values
            For Each oThisLine As CGerberCharFontLine In aListOfThisCharLines
                Dim sngX1, sngY1, sngX2, sngY2, sngNewX1, sngNewY1, sngNewX2, sngNewY2 As Single

                ' The flip works in unscaled glyph units, so x = 0 maps to 24 and x = 24 maps to 0
                ' before any scaling.
                oThisLine.StartPoint = New Point((-(oThisLine.StartPoint.X) + 24), oThisLine.StartPoint.Y)
                oThisLine.EndPoint = New Point((-(oThisLine.EndPoint.X) + 24), oThisLine.EndPoint.Y)

                sngX1 = (oThisLine.StartPoint.X * sngFontSizeConversionFactor)
                sngY1 = (oThisLine.StartPoint.Y * sngFontSizeConversionFactor)
                sngX2 = (oThisLine.EndPoint.X * sngFontSizeConversionFactor)
                sngY2 = (oThisLine.EndPoint.Y * sngFontSizeConversionFactor)
                oThisLine.StartPoint = New PointF(sngX1, sngY1)
                oThisLine.EndPoint = New PointF(sngX2, sngY2)

                '* BOUNDINGBOX *
                sngNewX1 = oThisLine.StartPoint.X + (ppntOrigin.X) + sngMultipliedCharacterOffset
                sngNewY1 = oThisLine.StartPoint.Y + (ppntOrigin.Y)
                sngNewX2 = oThisLine.EndPoint.X + (ppntOrigin.X) + sngMultipliedCharacterOffset
                sngNewY2 = oThisLine.EndPoint.Y + (ppntOrigin.Y)
                oThisLine.StartPoint = New PointF(sngNewX1, sngNewY1)
                oThisLine.EndPoint = New PointF(sngNewX2, sngNewY2)


                '** Add Lines to String Collection
                aListOfStringLines.Add(oThisLine)

            Next

        Next

        '********** Determine the Text Draw Mode type 
        Dim eTextDrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE
        If CEngineRef.IsSignalLayer(intLayerNum) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNum) = True Then
            eTextDrawMode = eTEXT_DRAW_MODE.POSITIVE
        ElseIf CEngineRef.IsPlaneLayer(intLayerNum) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intLayerNum) = True Then
            eTextDrawMode = eTEXT_DRAW_MODE.NEGATIVE
        End If
        Dim oGerberString As New CCouponGerberString(pstrText, intNextLine, pintStructureID, peTextType, aListOfStringLines, CEngineRef.STYLE_INGUN_ImpedanceTextStrokeSize, intLayerNum, eTextDrawMode)

        CEngineRef.AddGerberString_And_Lines(oGerberString)

    End Sub

    ''' <summary>
    ''' Marks a pad as taken by storing the structure ID and layer in the matching column
    ''' collection, then copies the structure ID onto every engine SignalPadList entry with that
    ''' signal ID. After this call, the pad searches skip the pad and the collision checks see the
    ''' structure on that layer.
    ''' </summary>
    Private Sub FlagSignalPadToStructureID(ByVal pintSignalPadID As Integer, ByVal pintStructureID As Integer, ByVal pintStructureLayer As Integer)
        If pintSignalPadID <= 8 Then
            For i As Integer = 0 To SignalPad_AssignStatus_LeftColl.Count - 1
                If pintSignalPadID = SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID Then
                    SignalPad_AssignStatus_LeftColl.Item(i).AssignmentID = pintStructureID
                    SignalPad_AssignStatus_LeftColl.Item(i).AssignmentLayer = pintStructureLayer
                    Exit For
                End If
            Next

            '**** Also must update the CSignalPadList, used for CITS Probes!
            For i As Integer = 0 To CEngineRef.SignalPadList.Count - 1
                ' There is no Exit For, so every matching entry is updated, not just the first.
                If CEngineRef.SignalPadList.Item(i).SignalID = pintSignalPadID Then
                    CEngineRef.SignalPadList.Item(i).StructureID = pintStructureID
                End If
            Next


        ElseIf pintSignalPadID >= 9 Then
            For i As Integer = 0 To SignalPad_AssignStatus_RightColl.Count - 1
                If pintSignalPadID = SignalPad_AssignStatus_RightColl.Item(i).SignalPadID Then
                    SignalPad_AssignStatus_RightColl.Item(i).AssignmentID = pintStructureID
                    SignalPad_AssignStatus_RightColl.Item(i).AssignmentLayer = pintStructureLayer
                    Exit For
                End If
            Next

            '**** Also must update the CSignalPadList, used for CITS Probes!
            For i As Integer = 0 To CEngineRef.SignalPadList.Count - 1
                If CEngineRef.SignalPadList.Item(i).SignalID = pintSignalPadID Then
                    CEngineRef.SignalPadList.Item(i).StructureID = pintStructureID
                End If
            Next

        End If
    End Sub

    ''' <summary>
    ''' Returns the stored centre of the pad from its column collection; an ID that is not found
    ''' returns the default PointF (0, 0).
    ''' </summary>
    Private Function GetSignalPadPosition(ByVal pintSignalPadID As Integer) As PointF
        Dim ppntSignalPadPosition As New PointF

        If pintSignalPadID <= 8 Then
            For i As Integer = 0 To SignalPad_AssignStatus_LeftColl.Count - 1
                If pintSignalPadID = SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID Then
                    ppntSignalPadPosition = SignalPad_AssignStatus_LeftColl.Item(i).SignalPadPosition
                    Exit For
                End If
            Next
        ElseIf pintSignalPadID >= 9 Then
            For i As Integer = 0 To SignalPad_AssignStatus_RightColl.Count - 1
                If pintSignalPadID = SignalPad_AssignStatus_RightColl.Item(i).SignalPadID Then
                    ppntSignalPadPosition = SignalPad_AssignStatus_RightColl.Item(i).SignalPadPosition
                    Exit For
                End If
            Next
        End If

        Return ppntSignalPadPosition
    End Function

    ''' <summary>
    ''' IDs of 9 and above are right-column pads and run right to left; every other ID runs left to
    ''' right.
    ''' </summary>
    Private Function GetTraceDirection(ByVal pintSignalPadID As Integer) As eTestTraceDirection
        Dim eTraceDirection As eTestTraceDirection

        If pintSignalPadID >= 9 Then
            eTraceDirection = eTestTraceDirection.RightToLeft
        ElseIf pintSignalPadID <= 8 Then
            eTraceDirection = eTestTraceDirection.LeftToRight
        End If

        Return eTraceDirection
    End Function

    Public Enum eTestTraceDirection
        '** Just to avoid confusion .. Needs to be capitals to distinguish from Structure Trace Direction
        LeftToRight
        RightToLeft
    End Enum

    '*** Get Next Available SignalPadID, the corresponding Pad Location is derived from the SignalPadID
    Private Function GetNextAvailableLaunchPad_SingleEnded_ID(ByVal structureLayer As Integer) As Integer
        ' Picks one signal pad for a structure on the given layer, searching in the order set by
        ' its launch side, and returns -1 if none is free and collision-free. The first layer
        ' tries left pads 1, 3, 5, 7 and then right pads 16, 14, 12, 10; the last layer tries left
        ' 8, 6, 4, 2 and then right 9, 11, 13, 15. An inner layer tries all four orders in that
        ' sequence, and a single-layer stackup follows the first-layer rule.
        Dim intSigPadID As Integer = -1

        Dim eLaunchFrom As eCouponLaunchSide

        If structureLayer = _CEngineRef.StackupRef.FirstLayerNumber() Then
            eLaunchFrom = CStyleEngine_Style_Ingun.eCouponLaunchSide.Top
        ElseIf structureLayer = _CEngineRef.StackupRef.LastLayerNumber() Then
            eLaunchFrom = CStyleEngine_Style_Ingun.eCouponLaunchSide.Bottom
        Else '** Neither Top nor Bottom.. must be Middle Stripline
            eLaunchFrom = CStyleEngine_Style_Ingun.eCouponLaunchSide.Either
        End If


        If eLaunchFrom = CStyleEngine_Style_Ingun.eCouponLaunchSide.Top Then
            intSigPadID = GetFirstAvailable_LeftSided_SigPad_ForwardSearch(structureLayer)
            If intSigPadID = -1 Then
                intSigPadID = GetFirstAvailable_RightSided_SigPad_ReverseSearch(structureLayer)
            End If


        ElseIf eLaunchFrom = eCouponLaunchSide.Bottom Then
            intSigPadID = GetFirstAvailable_LeftSided_SigPad_ReverseSearch(structureLayer)
            If intSigPadID = -1 Then
                intSigPadID = GetFirstAvailable_RightSided_SigPad_ForwardSearch(structureLayer)
            End If


        ElseIf eLaunchFrom = eCouponLaunchSide.Either Then
            '*******************************************
            intSigPadID = GetFirstAvailable_LeftSided_SigPad_ForwardSearch(structureLayer)
            If intSigPadID = -1 Then
                intSigPadID = GetFirstAvailable_RightSided_SigPad_ReverseSearch(structureLayer)
            End If

            '*****
            If intSigPadID = -1 Then
                intSigPadID = GetFirstAvailable_LeftSided_SigPad_ReverseSearch(structureLayer)
            End If

            If intSigPadID = -1 Then
                intSigPadID = GetFirstAvailable_RightSided_SigPad_ForwardSearch(structureLayer)
            End If
        End If


        Return intSigPadID
    End Function

    '*** One Way
    Private Function GetFirstAvailable_LeftSided_SigPad_ForwardSearch(ByVal pintstructureLayer As Integer) As Integer
        ' Visits left indexes 0, 2, 4, 6 (pads 1, 3, 5, 7) and returns the first pad that is
        ' unassigned and blocked by neither collision check, or -1 if none qualifies.
        Dim intSigPadID As Integer = -1

        '*********************************************************************************
        '************ LEFT ::  1,3,5,7 **************************
        '*****************************************************************************
        For i As Integer = 0 To SignalPad_AssignStatus_LeftColl.Count - 1 Step 2
            If SignalPad_AssignStatus_LeftColl.Item(i).AssignmentID = 0 Then
                Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckSingleEnded_TraceCollision_OppositeLaunch(SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID, pintstructureLayer)
                Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckSingleEnded_TraceCollision_SameSideLaunch(SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID, pintstructureLayer)

                If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                    intSigPadID = SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID
                    Exit For
                End If
            End If
        Next

        Return intSigPadID
    End Function

    Private Function GetFirstAvailable_LeftSided_SigPad_ReverseSearch(ByVal pintstructureLayer As Integer) As Integer
        ' Visits left indexes 7, 5, 3, 1, which are pads 8, 6, 4, 2, with the same free and
        ' collision tests.
        Dim intSigPadID As Integer = -1

        '*********************************************************************************
        '************ LEFT ::  7,5,3,1 **************************
        '*****************************************************************************
        For i As Integer = SignalPad_AssignStatus_LeftColl.Count - 1 To 0 Step -2

            If SignalPad_AssignStatus_LeftColl.Item(i).AssignmentID = 0 Then

                Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckSingleEnded_TraceCollision_OppositeLaunch(SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID, pintstructureLayer)
                Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckSingleEnded_TraceCollision_SameSideLaunch(SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID, pintstructureLayer)

                If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                    intSigPadID = SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID
                    Exit For
                End If
            End If

        Next


        Return intSigPadID
    End Function

    '*** Reversed
    Private Function GetFirstAvailable_RightSided_SigPad_ReverseSearch(ByVal pintstructureLayer As Integer) As Integer

        ' Visits right indexes 7, 5, 3, 1, which are pads 16, 14, 12, 10.
        Dim intSigPadID As Integer = -1
        '*********************************************************************************
        '************ RIGHT ::  15,13,11,9 **************************
        '*****************************************************************************

        For i As Integer = SignalPad_AssignStatus_RightColl.Count - 1 To 0 Step -2

            If SignalPad_AssignStatus_RightColl.Item(i).AssignmentID = 0 Then

                Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckSingleEnded_TraceCollision_OppositeLaunch(SignalPad_AssignStatus_RightColl.Item(i).SignalPadID, pintstructureLayer)
                Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckSingleEnded_TraceCollision_SameSideLaunch(SignalPad_AssignStatus_RightColl.Item(i).SignalPadID, pintstructureLayer)

                If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                    intSigPadID = SignalPad_AssignStatus_RightColl.Item(i).SignalPadID
                    Exit For
                End If
            End If

        Next

        Return intSigPadID
    End Function

    Private Function GetFirstAvailable_RightSided_SigPad_ForwardSearch(ByVal pintstructureLayer As Integer) As Integer

        ' Visits right indexes 0, 2, 4, 6, which are pads 9, 11, 13, 15.
        Dim intSigPadID As Integer = -1
        '*********************************************************************************
        '************ RIGHT ::  9,11,13,15 **************************
        '*****************************************************************************
        For i As Integer = 0 To SignalPad_AssignStatus_RightColl.Count - 1 Step 2
            If SignalPad_AssignStatus_RightColl.Item(i).AssignmentID = 0 Then

                Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckSingleEnded_TraceCollision_OppositeLaunch(SignalPad_AssignStatus_RightColl.Item(i).SignalPadID, pintstructureLayer)
                Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckSingleEnded_TraceCollision_SameSideLaunch(SignalPad_AssignStatus_RightColl.Item(i).SignalPadID, pintstructureLayer)

                If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                    intSigPadID = SignalPad_AssignStatus_RightColl.Item(i).SignalPadID
                    Exit For
                End If
            End If
        Next

        Return intSigPadID
    End Function

    ''' <summary>
    ''' Returns True when this pad's trace would meet work launched from the facing column on any
    ''' layer the engine reports as influencing this one. That work is either a single-ended
    ''' structure on the pad directly across the same row, or a differential pair whose coupled run
    ''' lies on this row. Pad ID 0 or -1 returns False.
    ''' </summary>
    Private Function CheckSingleEnded_TraceCollision_OppositeLaunch(ByVal pintLaunchSignalPadID As Integer, ByVal pintStructureLayer As Integer) As Boolean
        If pintLaunchSignalPadID = 0 OrElse pintLaunchSignalPadID = -1 Then Exit Function

        Dim bHasStructures_on_aLayerOfInfluence_Lock As Boolean = False
        ' For example, pad 3 faces pad 11 and the pair (10,12).
        Dim intOppositePadID As Integer = GetOppositePadID(pintLaunchSignalPadID)
        ' Pads without a facing pair get (-1,-1), which DifferntialStructureExists never matches,
        ' so only the single-ended test can lock them.
        Dim oOppositeDiffPadPair As CDiffPadPair = GetOppositeDiffPadPair(pintLaunchSignalPadID)

        Dim aLayers As List(Of Integer) = CEngineRef.Get_Layers_Of_Influence_All_Other_Styles(pintStructureLayer, False)
        For i As Integer = 0 To aLayers.Count - 1
            Dim intThisLayer As Integer = aLayers.Item(i)
            If SingleEndedStructureExists(intThisLayer, intOppositePadID) = True Then
                bHasStructures_on_aLayerOfInfluence_Lock = True
                Exit For
            End If
        Next
        For i As Integer = 0 To aLayers.Count - 1
            Dim intThisLayer As Integer = aLayers.Item(i)
            If DifferntialStructureExists(intThisLayer, oOppositeDiffPadPair.PadID_1, oOppositeDiffPadPair.PadID_2) = True Then
                bHasStructures_on_aLayerOfInfluence_Lock = True
                Exit For
            End If
        Next


        Return bHasStructures_on_aLayerOfInfluence_Lock

    End Function

    ''' <summary>
    ''' Returns True when a differential pair in the same column runs along this pad's row, namely
    ''' the pair formed by the pads on either side of it, such as (2,4) for pad 3. Pads 1 and 9
    ''' (first row) and pads 8 and 16 (last row) skip the check and return False.
    ''' </summary>
    Private Function CheckSingleEnded_TraceCollision_SameSideLaunch(ByVal pintLaunchSignalPadID As Integer, ByVal pintStructureLayer As Integer) As Boolean
        If pintLaunchSignalPadID = 0 OrElse pintLaunchSignalPadID = -1 Then Exit Function

        Dim bHasStructures_on_aLayerOfInfluence_Lock As Boolean = False
        Dim aLayers As List(Of Integer) = CEngineRef.Get_Layers_Of_Influence_All_Other_Styles(pintStructureLayer, False)

        If pintLaunchSignalPadID = 1 OrElse pintLaunchSignalPadID = 9 Then
            '**** SPECIAL CASE - Cannot run Differential launch because it would be Partially Over the other Coupon Edge
            Exit Function

        ElseIf (pintLaunchSignalPadID <> 8 AndAlso pintLaunchSignalPadID <> 16) Then
            '*** Adjacent differential pair surrounding this pad
            Dim oAdjacentDiffPadPair As New CDiffPadPair(pintLaunchSignalPadID - 1, pintLaunchSignalPadID + 1)
            ' A lock needs both neighbours flagged to the same differential structure on one of
            ' the influencing layers.
            For i As Integer = 0 To aLayers.Count - 1
                Dim intThisLayer As Integer = aLayers.Item(i)
                If DifferntialStructureExists(intThisLayer, oAdjacentDiffPadPair.PadID_1, oAdjacentDiffPadPair.PadID_2) = True Then
                    bHasStructures_on_aLayerOfInfluence_Lock = True
                    Exit For
                End If
            Next
        End If


        Return bHasStructures_on_aLayerOfInfluence_Lock

    End Function

    ''' <summary>
    ''' Returns True when the facing column already uses this pair's middle row, either through a
    ''' single-ended structure on the pad across from the pair's middle or a differential structure
    ''' on the two pads directly across. For example, pair (1,3) faces pads 9 and 11, with middle
    ''' pad 10. IDs of 0 or -1 return False.
    ''' </summary>
    Private Function CheckDifferential_TraceCollision_OppositeLaunch(ByVal DiffPadPair As CDiffPadPair, ByVal pintStructureLayer As Integer) As Boolean
        If DiffPadPair.PadID_1 = -1 OrElse DiffPadPair.PadID_1 = 0 OrElse DiffPadPair.PadID_2 = -1 OrElse DiffPadPair.PadID_2 = 0 Then Exit Function

        Dim bHasStructures_on_aLayerOfInfluence_Lock As Boolean = False
        Dim intOppositePadID_1 As Integer = GetOppositePadID(DiffPadPair.PadID_1)
        Dim intOppositePadID_2 As Integer = GetOppositePadID(DiffPadPair.PadID_2)
        ' The opposite of PadID_1 plus one is the facing middle pad, because the pair's pads are
        ' two rows apart with the lower ID first.
        Dim intOppDipPadID_InnerTrace As Integer = intOppositePadID_1 + 1

        Dim aLayers As List(Of Integer) = CEngineRef.Get_Layers_Of_Influence_All_Other_Styles(pintStructureLayer, False)
        For i As Integer = 0 To aLayers.Count - 1
            Dim intThisLayer As Integer = aLayers.Item(i)
            If SingleEndedStructureExists(intThisLayer, intOppDipPadID_InnerTrace) = True Then
                bHasStructures_on_aLayerOfInfluence_Lock = True
                Exit For
            End If
        Next
        '** Allow the Outer traces to Pair together
        For i As Integer = 0 To aLayers.Count - 1
            Dim intThisLayer As Integer = aLayers.Item(i)
            If DifferntialStructureExists(intThisLayer, intOppositePadID_1, intOppositePadID_2) = True Then
                bHasStructures_on_aLayerOfInfluence_Lock = True
                Exit For
            End If
        Next

        Return bHasStructures_on_aLayerOfInfluence_Lock

    End Function

    ''' <summary>
    ''' Returns True when same-column work would collide with this pair: a single-ended structure on
    ''' the middle pad between the two, or a differential pair shifted by one row. For example,
    ''' (1,3) checks pad 2 and pair (2,4); (6,8) checks pad 7 and pair (5,7); (5,7) checks pad 6 and
    ''' both (6,8) and (4,6).
    ''' </summary>
    Private Function CheckDifferential_TraceCollision_SameSideLaunch(ByVal DiffPadPair As CDiffPadPair, ByVal pintStructureLayer As Integer) As Boolean
        If DiffPadPair.PadID_1 = -1 OrElse DiffPadPair.PadID_1 = 0 OrElse DiffPadPair.PadID_2 = -1 OrElse DiffPadPair.PadID_2 = 0 Then Exit Function

        Dim bHasStructures_on_aLayerOfInfluence_Lock As Boolean = False
        Dim aLayers As List(Of Integer) = CEngineRef.Get_Layers_Of_Influence_All_Other_Styles(pintStructureLayer, False)
        Dim intAdjacentPadID_1 As Integer = DiffPadPair.PadID_1 + 1

        For i As Integer = 0 To aLayers.Count - 1
            Dim intThisLayer As Integer = aLayers.Item(i)
            If SingleEndedStructureExists(intThisLayer, intAdjacentPadID_1) = True Then
                bHasStructures_on_aLayerOfInfluence_Lock = True
                Exit For
            End If
        Next
        '**********************************************************************
        If DiffPadPair.PadID_1 = 1 OrElse DiffPadPair.PadID_1 = 9 Then

            ' A pair starting on the first row is checked only against the pair shifted by +1.
            Dim intAdjacentPadID_1_Second_Check As Integer = DiffPadPair.PadID_1 + 1
            Dim intAdjacentPadID_2_Second_Check As Integer = DiffPadPair.PadID_2 + 1

            For i As Integer = 0 To aLayers.Count - 1
                Dim intThisLayer As Integer = aLayers.Item(i)
                If DifferntialStructureExists(intThisLayer, intAdjacentPadID_1_Second_Check, intAdjacentPadID_2_Second_Check) = True Then
                    bHasStructures_on_aLayerOfInfluence_Lock = True
                    Exit For
                End If
            Next

        ElseIf DiffPadPair.PadID_2 = 8 OrElse DiffPadPair.PadID_2 = 16 Then

            ' A pair ending on the last row (8 or 16) is checked only against the pair shifted by
            ' -1.
            Dim intAdjacentPadID_1_Second_Check As Integer = DiffPadPair.PadID_1 - 1
            Dim intAdjacentPadID_2_Second_Check As Integer = DiffPadPair.PadID_2 - 1

            For i As Integer = 0 To aLayers.Count - 1
                Dim intThisLayer As Integer = aLayers.Item(i)
                If DifferntialStructureExists(intThisLayer, intAdjacentPadID_1_Second_Check, intAdjacentPadID_2_Second_Check) = True Then
                    bHasStructures_on_aLayerOfInfluence_Lock = True
                    Exit For
                End If
            Next

        Else
            ''*****************************************************************************
            Dim intAdjacentPadID_1_Second_Check As Integer = DiffPadPair.PadID_1 + 1
            ' Middle pairs check both shifts, and a match on either one locks.
            Dim intAdjacentPadID_2_Second_Check As Integer = DiffPadPair.PadID_2 + 1
            Dim intAdjacentPadID_1_Second_Check_Negative As Integer = DiffPadPair.PadID_1 - 1
            Dim intAdjacentPadID_2_Second_Check_Negative As Integer = DiffPadPair.PadID_2 - 1

            For i As Integer = 0 To aLayers.Count - 1
                Dim intThisLayer As Integer = aLayers.Item(i)

                If DifferntialStructureExists(intThisLayer, intAdjacentPadID_1_Second_Check, intAdjacentPadID_2_Second_Check) = True Then
                    bHasStructures_on_aLayerOfInfluence_Lock = True
                    Exit For
                End If
                If DifferntialStructureExists(intThisLayer, intAdjacentPadID_1_Second_Check_Negative, intAdjacentPadID_2_Second_Check_Negative) = True Then
                    bHasStructures_on_aLayerOfInfluence_Lock = True
                    Exit For
                End If

            Next
        End If

        Return bHasStructures_on_aLayerOfInfluence_Lock

    End Function

    ''' <summary>
    ''' Table of the differential pair in the facing column whose coupled run would lie on this
    ''' pad's row, used by the single-ended opposite-launch check. Only pads 2, 3, 6, 7, 10, 11, 14
    ''' and 15 have such a pair; the others get (-1,-1), and an ID outside 1 to 16 returns the pair
    ''' from the parameterless constructor.
    ''' </summary>
    Private Function GetOppositeDiffPadPair(ByVal pintSignalPadID As Integer) As CDiffPadPair
        Dim pOppSignalDiffPadPair As New CDiffPadPair

        Select Case pintSignalPadID
            Case 1
                pOppSignalDiffPadPair = New CDiffPadPair(-1, -1)
            Case 2 'OPPOSITE IS PAIR 11,9
                pOppSignalDiffPadPair = New CDiffPadPair(9, 11)
            Case 3 'OPPOSITE IS PAIR 12,10
                pOppSignalDiffPadPair = New CDiffPadPair(10, 12)
            Case 4
                pOppSignalDiffPadPair = New CDiffPadPair(-1, -1)
            Case 5
                pOppSignalDiffPadPair = New CDiffPadPair(-1, -1)
            Case 6
                pOppSignalDiffPadPair = New CDiffPadPair(13, 15)
            Case 7
                pOppSignalDiffPadPair = New CDiffPadPair(14, 16)
            Case 8
                pOppSignalDiffPadPair = New CDiffPadPair(-1, -1)
            Case 9
                pOppSignalDiffPadPair = New CDiffPadPair(-1, -1)
            Case 10
                pOppSignalDiffPadPair = New CDiffPadPair(1, 3)
            Case 11
                pOppSignalDiffPadPair = New CDiffPadPair(2, 4)
            Case 12
                pOppSignalDiffPadPair = New CDiffPadPair(-1, -1)
            Case 13
                pOppSignalDiffPadPair = New CDiffPadPair(-1, -1)
            Case 14
                pOppSignalDiffPadPair = New CDiffPadPair(5, 7)
            Case 15
                pOppSignalDiffPadPair = New CDiffPadPair(6, 8)
            Case 16
                pOppSignalDiffPadPair = New CDiffPadPair(-1, -1)
        End Select

        Return pOppSignalDiffPadPair
    End Function

    ''' <summary>
    ''' True when the pad is assigned to a structure that Is_Any_SingleEnded_or_Any_Diff_Structure
    ''' classes as single-ended, and that assignment is on exactly the given layer.
    ''' </summary>
    Private Function SingleEndedStructureExists(ByVal pintLayer As Integer, ByVal pintSignalPadID As Integer) As Boolean
        Dim bTraceStructureExists_Lock As Boolean = False

        If pintSignalPadID <= 8 Then
            For i As Integer = 0 To SignalPad_AssignStatus_LeftColl.Count - 1
                If pintSignalPadID = SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID Then
                    If Is_Any_SingleEnded_or_Any_Diff_Structure(SignalPad_AssignStatus_LeftColl.Item(i).AssignmentID) = 0 Then
                        If SignalPad_AssignStatus_LeftColl.Item(i).AssignmentLayer = pintLayer Then
                            bTraceStructureExists_Lock = True
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        If pintSignalPadID >= 9 Then
            For i As Integer = 0 To SignalPad_AssignStatus_RightColl.Count - 1
                If pintSignalPadID = SignalPad_AssignStatus_RightColl.Item(i).SignalPadID Then
                    If Is_Any_SingleEnded_or_Any_Diff_Structure(SignalPad_AssignStatus_RightColl.Item(i).AssignmentID) = 0 Then
                        If SignalPad_AssignStatus_RightColl.Item(i).AssignmentLayer = pintLayer Then
                            bTraceStructureExists_Lock = True
                            Exit For
                        End If
                    End If
                End If
            Next
        End If

        Return bTraceStructureExists_Lock
    End Function

    ''' <summary>
    ''' True only when both pads are in the same column, are assigned the same non-zero structure
    ''' ID, that structure is differential, and it sits on the layer asked about. Pads in different
    ''' columns, or IDs not in the collections such as -1, return False.
    ''' </summary>
    Private Function DifferntialStructureExists(ByVal pintLayer As Integer, ByVal pintSignalPadID_1 As Integer, ByVal pintSignalPadID_2 As Integer) As Boolean
        Dim bDiffStructureExists_Lock As Boolean = False
        Dim IndexOf_SignalPadID_1 As Integer = -1
        Dim IndexOf_SignalPadID_2 As Integer = -1

        If pintSignalPadID_1 <= 8 AndAlso pintSignalPadID_2 <= 8 Then
            For i As Integer = 0 To SignalPad_AssignStatus_LeftColl.Count - 1
                If pintSignalPadID_1 = SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID Then
                    IndexOf_SignalPadID_1 = i
                End If
                If pintSignalPadID_2 = SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID Then
                    IndexOf_SignalPadID_2 = i
                End If
                ' Once both indexes are known, an unassigned pad ends the scan with False; a match
                ' ends it with True.
                If IndexOf_SignalPadID_1 > -1 AndAlso IndexOf_SignalPadID_2 > -1 Then
                    '*** Get here if the two SignalPadID's are the Correct Structure Types and are on he same layer
                    '*** TO BE _DIFFERENTIAL_ STRUCTURE - BOTH INDEXES MUST BE >0
                    If SignalPad_AssignStatus_LeftColl.Item(IndexOf_SignalPadID_1).AssignmentID > 0 AndAlso SignalPad_AssignStatus_LeftColl.Item(IndexOf_SignalPadID_2).AssignmentID > 0 Then
                        If SignalPad_AssignStatus_LeftColl.Item(IndexOf_SignalPadID_1).AssignmentID = SignalPad_AssignStatus_LeftColl.Item(IndexOf_SignalPadID_2).AssignmentID Then
                            If Is_Any_SingleEnded_or_Any_Diff_Structure(SignalPad_AssignStatus_LeftColl.Item(IndexOf_SignalPadID_1).AssignmentID) = 1 Then
                                If SignalPad_AssignStatus_LeftColl.Item(IndexOf_SignalPadID_1).AssignmentLayer = pintLayer Then
                                    bDiffStructureExists_Lock = True
                                    Exit For
                                End If
                            End If
                        End If
                    Else
                        bDiffStructureExists_Lock = False
                        Exit For
                    End If
                End If
            Next
        End If

        If pintSignalPadID_1 >= 9 AndAlso pintSignalPadID_2 >= 9 Then
            For i As Integer = 0 To SignalPad_AssignStatus_RightColl.Count - 1
                If pintSignalPadID_1 = SignalPad_AssignStatus_RightColl.Item(i).SignalPadID Then
                    IndexOf_SignalPadID_1 = i
                End If
                If pintSignalPadID_2 = SignalPad_AssignStatus_RightColl.Item(i).SignalPadID Then
                    IndexOf_SignalPadID_2 = i
                End If
                If IndexOf_SignalPadID_1 > -1 AndAlso IndexOf_SignalPadID_2 > -1 Then
                    '*** Get here if the two SignalPadID's are the Correct Structure Types and are on he same layer
                    '*** TO BE _DIFFERENTIAL_ STRUCTURE - BOTH INDEXES MUST BE >0
                    If SignalPad_AssignStatus_RightColl.Item(IndexOf_SignalPadID_1).AssignmentID > 0 AndAlso SignalPad_AssignStatus_RightColl.Item(IndexOf_SignalPadID_2).AssignmentID > 0 Then
                        If SignalPad_AssignStatus_RightColl.Item(IndexOf_SignalPadID_1).AssignmentID = SignalPad_AssignStatus_RightColl.Item(IndexOf_SignalPadID_2).AssignmentID Then
                            If Is_Any_SingleEnded_or_Any_Diff_Structure(SignalPad_AssignStatus_RightColl.Item(IndexOf_SignalPadID_1).AssignmentID) = 1 Then
                                If SignalPad_AssignStatus_RightColl.Item(IndexOf_SignalPadID_1).AssignmentLayer = pintLayer Then
                                    bDiffStructureExists_Lock = True
                                    Exit For
                                End If
                            End If
                        End If
                    Else
                        bDiffStructureExists_Lock = False
                        Exit For
                    End If
                End If
            Next
        End If

        Return bDiffStructureExists_Lock
    End Function

    ''' <summary>
    ''' Classifies a structure ID as 0 for single-ended, 1 for differential, or -1 when no used
    ''' structure has that ID or its type is neither. The first matching entry in StructuresUsedList
    ''' decides, and the single-ended test is applied first.
    ''' </summary>
    Private Function Is_Any_SingleEnded_or_Any_Diff_Structure(ByVal pintStructureID As Integer) As Integer
        Dim intStructType As Integer = -1  '** 0 = SingleEnded, 1 = Differential
        For i As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            If pintStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(i).Structure_ID Then
                Dim eGetMainStructureType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(i).Structure_MainType
                If CStructuresMain.IsTypeAnySingleEnded(eGetMainStructureType) = True Then
                    intStructType = 0
                    Exit For
                ElseIf CStructuresMain.IsTypeAnyDifferential(eGetMainStructureType) = True Then
                    intStructType = 1
                    Exit For
                End If
            End If
        Next

        Return intStructType
    End Function

    ''' <summary>
    ''' Returns the pad on the same row in the other column, using the fact that left index i and
    ''' right index i share a row, so 3 gives 11 and 11 gives 3. It expects an ID created by
    ''' Generate_Launch_Pads.
    ''' </summary>
    Private Function GetOppositePadID(ByVal pintSignalPadID As Integer) As Integer
        Dim intArrayIndex As Integer = GetSignalPadArrayIndex(pintSignalPadID)
        Dim intOppositeSignalPadID As Integer
        If pintSignalPadID >= 9 Then
            intOppositeSignalPadID = SignalPad_AssignStatus_LeftColl.Item(intArrayIndex).SignalPadID
        ElseIf pintSignalPadID <= 8 Then
            intOppositeSignalPadID = SignalPad_AssignStatus_RightColl.Item(intArrayIndex).SignalPadID
        End If

        Return intOppositeSignalPadID
    End Function

    ''' <summary>
    ''' Returns the pad's position within its own column collection (0 to 7), searching left first
    ''' and then right, or -1 if the pad is absent.
    ''' </summary>
    Private Function GetSignalPadArrayIndex(ByVal pintSignalPadID As Integer) As Integer

        Dim intIndex As Integer = -1
        For i As Integer = 0 To SignalPad_AssignStatus_LeftColl.Count - 1
            If SignalPad_AssignStatus_LeftColl.Item(i).SignalPadID = pintSignalPadID Then
                intIndex = i
            End If
        Next
        If intIndex = -1 Then
            For i As Integer = 0 To SignalPad_AssignStatus_RightColl.Count - 1
                If SignalPad_AssignStatus_RightColl.Item(i).SignalPadID = pintSignalPadID Then
                    intIndex = i
                End If
            Next
        End If

        Return intIndex
    End Function

    ''' <summary>
    ''' Pair counterpart of GetNextAvailableLaunchPad_SingleEnded_ID, with the same side rules. The
    ''' first layer tries left (1,3), (5,7) and then right (14,16), (10,12); the last layer tries
    ''' left (6,8), (2,4) and then right (9,11), (13,15); inner layers try all four. Each later
    ''' search runs only while CheckPadPair_NonAvailabilityFlag reports the current result as
    ''' unavailable.
    ''' </summary>
    Private Function GetNextAvailableLaunchPads_DiffPair_IDs(ByVal structureLayer As Integer) As CDiffPadPair
        Dim oPadPair As New CDiffPadPair(-1, -1)

        Dim eLaunchFrom As eCouponLaunchSide
        If structureLayer = _CEngineRef.StackupRef.FirstLayerNumber() Then
            eLaunchFrom = CStyleEngine_Style_Ingun.eCouponLaunchSide.Top
        ElseIf structureLayer = _CEngineRef.StackupRef.LastLayerNumber() Then
            eLaunchFrom = CStyleEngine_Style_Ingun.eCouponLaunchSide.Bottom
        Else '** Neither Top nor Bottom.. must be Middle Stripline
            eLaunchFrom = CStyleEngine_Style_Ingun.eCouponLaunchSide.Either
        End If


        If eLaunchFrom = CStyleEngine_Style_Ingun.eCouponLaunchSide.Top Then
            oPadPair = GetFirstAvailable_LeftSided_DiffPair_SigPads_ForwardSearch(structureLayer)
            If CheckPadPair_NonAvailabilityFlag(oPadPair) = False Then
                oPadPair = GetFirstAvailable_RightSided_DiffPair_SigPads_ReverseSearch(structureLayer)
            End If
        ElseIf eLaunchFrom = eCouponLaunchSide.Bottom Then
            oPadPair = GetFirstAvailable_LeftSided_DiffPair_SigPads_ReverseSearch(structureLayer)
            If CheckPadPair_NonAvailabilityFlag(oPadPair) = False Then
                oPadPair = GetFirstAvailable_RightSided_DiffPair_SigPads_ForwardSearch(structureLayer)
            End If
        ElseIf eLaunchFrom = eCouponLaunchSide.Either Then
            '********************************************************************

            oPadPair = GetFirstAvailable_LeftSided_DiffPair_SigPads_ForwardSearch(structureLayer)
            If CheckPadPair_NonAvailabilityFlag(oPadPair) = False Then
                oPadPair = GetFirstAvailable_RightSided_DiffPair_SigPads_ReverseSearch(structureLayer)
            End If
            If CheckPadPair_NonAvailabilityFlag(oPadPair) = False Then
                oPadPair = GetFirstAvailable_LeftSided_DiffPair_SigPads_ReverseSearch(structureLayer)
            End If
            If CheckPadPair_NonAvailabilityFlag(oPadPair) = False Then
                oPadPair = GetFirstAvailable_RightSided_DiffPair_SigPads_ForwardSearch(structureLayer)
            End If

        End If

        Return oPadPair
    End Function

    ''' <summary>
    ''' Tries left indexes 0 and 2 (pads 1 and 3), then 4 and 6 (pads 5 and 7). Both pads must be
    ''' free and the pair must pass both collision checks; if neither pair qualifies, the pair from
    ''' the parameterless constructor is returned.
    ''' </summary>
    Private Function GetFirstAvailable_LeftSided_DiffPair_SigPads_ForwardSearch(ByVal pintstructureLayer As Integer) As CDiffPadPair
        '*******************************************************************************************************************************************************************
        Dim bDiffPairFound_Lock As Boolean = False
        Dim oPadPair As New CDiffPadPair
        '*********************************************************************************
        '************ LEFT ::  1,3 AND THEN 5,7**************************
        '*****************************************************************************
        If SignalPad_AssignStatus_LeftColl.Item(0).AssignmentID = 0 AndAlso SignalPad_AssignStatus_LeftColl.Item(2).AssignmentID = 0 Then
            Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckDifferential_TraceCollision_OppositeLaunch(New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(0).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(2).SignalPadID), pintstructureLayer)
            Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckDifferential_TraceCollision_SameSideLaunch(New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(0).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(2).SignalPadID), pintstructureLayer)
            If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                bDiffPairFound_Lock = True
                oPadPair = New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(0).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(2).SignalPadID)
            End If
        End If
        '******
        If bDiffPairFound_Lock = False AndAlso SignalPad_AssignStatus_LeftColl.Item(4).AssignmentID = 0 AndAlso SignalPad_AssignStatus_LeftColl.Item(6).AssignmentID = 0 Then
            Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckDifferential_TraceCollision_OppositeLaunch(New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(4).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(6).SignalPadID), pintstructureLayer)
            Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckDifferential_TraceCollision_SameSideLaunch(New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(4).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(6).SignalPadID), pintstructureLayer)
            If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                bDiffPairFound_Lock = True
                oPadPair = New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(4).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(6).SignalPadID)
            End If
        End If
        Return oPadPair
    End Function

    ''' <summary>
    ''' Tries pads 6 and 8 (indexes 5 and 7), then pads 2 and 4 (indexes 1 and 3), building each
    ''' pair with the lower ID first.
    ''' </summary>
    Private Function GetFirstAvailable_LeftSided_DiffPair_SigPads_ReverseSearch(ByVal pintstructureLayer As Integer) As CDiffPadPair
        '*******************************************************************************************************************************************************************
        Dim bDiffPairFound_Lock As Boolean = False
        Dim oPadPair As New CDiffPadPair

        '*********************************************************************************
        '************ LEFT ::  7,5 AND THEN 3,1**************************
        '*****************************************************************************
        If SignalPad_AssignStatus_LeftColl.Item(7).AssignmentID = 0 AndAlso SignalPad_AssignStatus_LeftColl.Item(5).AssignmentID = 0 Then
            Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckDifferential_TraceCollision_OppositeLaunch(New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(5).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(7).SignalPadID), pintstructureLayer)
            Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckDifferential_TraceCollision_SameSideLaunch(New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(5).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(7).SignalPadID), pintstructureLayer)
            If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                bDiffPairFound_Lock = True
                oPadPair = New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(5).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(7).SignalPadID)
            End If
        End If
        '******
        If bDiffPairFound_Lock = False AndAlso SignalPad_AssignStatus_LeftColl.Item(3).AssignmentID = 0 AndAlso SignalPad_AssignStatus_LeftColl.Item(1).AssignmentID = 0 Then
            Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckDifferential_TraceCollision_OppositeLaunch(New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(1).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(3).SignalPadID), pintstructureLayer)
            Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckDifferential_TraceCollision_SameSideLaunch(New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(1).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(3).SignalPadID), pintstructureLayer)
            If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                bDiffPairFound_Lock = True
                oPadPair = New CDiffPadPair(SignalPad_AssignStatus_LeftColl.Item(1).SignalPadID, SignalPad_AssignStatus_LeftColl.Item(3).SignalPadID)
            End If
        End If
        Return oPadPair
    End Function

    ''' <summary>
    ''' Tries right indexes 5 and 7 (pads 14 and 16), then 1 and 3 (pads 10 and 12).
    ''' </summary>
    Private Function GetFirstAvailable_RightSided_DiffPair_SigPads_ReverseSearch(ByVal pintstructureLayer As Integer) As CDiffPadPair
        '*******************************************************************************************************************************************************************
        Dim bDiffPairFound_Lock As Boolean = False
        Dim oPadPair As New CDiffPadPair


        '*********************************************************************************
        '************ RIGHT ::  15,13 AND THEN 11,9 **************************
        '*****************************************************************************
        If SignalPad_AssignStatus_RightColl.Item(7).AssignmentID = 0 AndAlso SignalPad_AssignStatus_RightColl.Item(5).AssignmentID = 0 Then
            Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckDifferential_TraceCollision_OppositeLaunch(New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(5).SignalPadID, SignalPad_AssignStatus_RightColl.Item(7).SignalPadID), pintstructureLayer)
            Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckDifferential_TraceCollision_SameSideLaunch(New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(5).SignalPadID, SignalPad_AssignStatus_RightColl.Item(7).SignalPadID), pintstructureLayer)
            If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                bDiffPairFound_Lock = True
                oPadPair = New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(5).SignalPadID, SignalPad_AssignStatus_RightColl.Item(7).SignalPadID)
            End If
        End If
        '******
        If bDiffPairFound_Lock = False AndAlso SignalPad_AssignStatus_RightColl.Item(3).AssignmentID = 0 AndAlso SignalPad_AssignStatus_RightColl.Item(1).AssignmentID = 0 Then
            Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckDifferential_TraceCollision_OppositeLaunch(New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(1).SignalPadID, SignalPad_AssignStatus_RightColl.Item(3).SignalPadID), pintstructureLayer)
            Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckDifferential_TraceCollision_SameSideLaunch(New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(1).SignalPadID, SignalPad_AssignStatus_RightColl.Item(3).SignalPadID), pintstructureLayer)
            If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                bDiffPairFound_Lock = True
                oPadPair = New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(1).SignalPadID, SignalPad_AssignStatus_RightColl.Item(3).SignalPadID)
            End If
        End If

        Return oPadPair
    End Function

    ''' <summary>
    ''' Tries right indexes 0 and 2 (pads 9 and 11), then 4 and 6 (pads 13 and 15).
    ''' </summary>
    Private Function GetFirstAvailable_RightSided_DiffPair_SigPads_ForwardSearch(ByVal pintstructureLayer As Integer) As CDiffPadPair
        '*******************************************************************************************************************************************************************
        Dim bDiffPairFound_Lock As Boolean = False
        Dim oPadPair As New CDiffPadPair


        '*********************************************************************************
        '************ RIGHT ::  9,11 AND THEN 13,15 **************************
        '*****************************************************************************
        If SignalPad_AssignStatus_RightColl.Item(0).AssignmentID = 0 AndAlso SignalPad_AssignStatus_RightColl.Item(2).AssignmentID = 0 Then
            Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckDifferential_TraceCollision_OppositeLaunch(New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(0).SignalPadID, SignalPad_AssignStatus_RightColl.Item(2).SignalPadID), pintstructureLayer)
            Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckDifferential_TraceCollision_SameSideLaunch(New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(0).SignalPadID, SignalPad_AssignStatus_RightColl.Item(2).SignalPadID), pintstructureLayer)
            If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                bDiffPairFound_Lock = True
                oPadPair = New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(0).SignalPadID, SignalPad_AssignStatus_RightColl.Item(2).SignalPadID)
            End If
        End If
        '******
        If bDiffPairFound_Lock = False AndAlso SignalPad_AssignStatus_RightColl.Item(4).AssignmentID = 0 AndAlso SignalPad_AssignStatus_RightColl.Item(6).AssignmentID = 0 Then
            Dim bTraceCollision_OppositeLaunch_Lock As Boolean = CheckDifferential_TraceCollision_OppositeLaunch(New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(4).SignalPadID, SignalPad_AssignStatus_RightColl.Item(6).SignalPadID), pintstructureLayer)
            Dim bTraceCollision_SameSideLaunch_Lock As Boolean = CheckDifferential_TraceCollision_SameSideLaunch(New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(4).SignalPadID, SignalPad_AssignStatus_RightColl.Item(6).SignalPadID), pintstructureLayer)
            If bTraceCollision_OppositeLaunch_Lock = False AndAlso bTraceCollision_SameSideLaunch_Lock = False Then
                bDiffPairFound_Lock = True
                oPadPair = New CDiffPadPair(SignalPad_AssignStatus_RightColl.Item(4).SignalPadID, SignalPad_AssignStatus_RightColl.Item(6).SignalPadID)
            End If
        End If
        Return oPadPair
    End Function

    ''' <summary>
    ''' Returns True when a pad was found, meaning any ID other than -1, and False for -1.
    ''' </summary>
    Private Function CheckPad_NonAvailabilityFlag(ByVal pintPadID As Integer) As Boolean
        Dim bIsPadAvailable As Boolean = True
        If pintPadID = -1 Then
            bIsPadAvailable = False
        End If
        Return bIsPadAvailable
    End Function

    ''' <summary>
    ''' Returns True unless both IDs are -1, so a pair with only one -1 counts as available.
    ''' </summary>
    Private Function CheckPadPair_NonAvailabilityFlag(ByVal pPadPair As CDiffPadPair) As Boolean
        Dim bIsPadAvailable As Boolean = True
        If pPadPair.PadID_1 = -1 AndAlso pPadPair.PadID_2 = -1 Then
            bIsPadAvailable = False
        End If
        Return bIsPadAvailable
    End Function

    ' ''''''''''''''''''''''''''''''''
    Private Sub Generate_Launch_Pads()
        ' ''''''''''''''''''''''''''''''''
        SignalPad_AssignStatus_LeftColl.Clear()
        ' Generate_Launch_Pads: for every stackup layer, builds eight launch sites per column,
        ' each a square ground pad and a round signal pad one SpaceBetweenPads inward, with a
        ' round anti-pad on signal-type layers. Drills and assignment entries are added only on
        ' the first layer's pass, so each site gets one set of through-holes and each collection
        ' exactly eight entries. Both collections are cleared first so a repeated run does not
        ' duplicate pad IDs.
        SignalPad_AssignStatus_RightColl.Clear()

        Dim I As Integer
        Dim intNumPads As Integer = 8
        Dim intPadID As Integer = 0
        Dim intPadIndex As Integer = 0
        Dim sngCouponLength As Single = Me.CEngineRef.STYLE_INGUN_Coupon_Length
        Dim sngStructureOffsetX As Single
        Dim sngSpaceBetweenPads As Single = CEngineRef.STYLE_INGUN_SpaceBetweenPads
        ' For example, offset (50, 40) with spacing 100 puts the left ground pads at X 50 and Y 40
        ' through 740, with their signal pads at X 150.
        Dim ppntStartOrigin As PointF = CEngineRef.STYLE_INGUN_FirstStructureOffset
        Dim szSigPadSize As New SizeF(CEngineRef.STYLE_INGUN_Signal_Pad_Size, CEngineRef.STYLE_INGUN_Signal_Pad_Size)
        Dim szGndPadSize As New SizeF(CEngineRef.STYLE_INGUN_Ground_Pad_Size, CEngineRef.STYLE_INGUN_Ground_Pad_Size)

        ' Every drill spans from the first to the last stackup layer.
        Dim stuHoleLayerData As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()


        '*************************************************************************************
        '**************************************************************************************
        '***** LEFT SIDE
        Dim oLayer As StackLayerData.CLayer
        For Each oLayer In CEngineRef.StackupRef.LayersList
            ' Reset for each layer so that every layer's pads land on the same positions.
            ppntStartOrigin = CEngineRef.STYLE_INGUN_FirstStructureOffset
            For I = 0 To (intNumPads) - 1
                intPadIndex = I + 1


                ' Left pad IDs run 1 to 8 in increasing Y.
                intPadID = I + 1
                '*** GROUND

                Dim pad_Ground As New CCouponPad_Ground(intPadID, New PointF(ppntStartOrigin.X, ppntStartOrigin.Y), eSHAPE.SQUARE, ePADTYPE.GROUND, szGndPadSize, oLayer.LayerNumber)

                CEngineRef.AddPad_Ground(pad_Ground)
                ' Holes are added only on the first layer's pass; later layers reuse the same
                ' positions without new drills.
                If oLayer.LayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber Then
                    CEngineRef.AddHole(New PointF(ppntStartOrigin.X, ppntStartOrigin.Y), CEngineRef.STYLE_INGUN_Via_Hole_Size, stuHoleLayerData.StartLayer, stuHoleLayerData.EndLayer, eHOLE_TYPE.NORMAL)
                End If

                '*** Derived from PadPosition
                Dim ppntSignalPadPosition As New PointF(pad_Ground.PadCenterPoint.X + CEngineRef.STYLE_INGUN_SpaceBetweenPads, pad_Ground.PadCenterPoint.Y)


                '*** SIGNAL
                If oLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse oLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(oLayer.LayerNumber) = True Then
                    '** These Layer Types you CAN generate the Ground Pads for
                    CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), eSHAPE.ROUND, intPadID, CEngineRef.STYLE_INGUN_Signal_Pad_Size + CEngineRef.STYLE_INGUN_Anti_Pad_Addition_Size, oLayer.LayerNumber)


                End If

                ' The signal pad is added on every layer with the same ID, while the anti-pad
                ' above is added only on signal or mixed-as-signal layers, with a diameter of
                ' signal pad size plus STYLE_INGUN_Anti_Pad_Addition_Size.
                Dim padSignal As New CCouponPad_Signal(0, intPadID, ppntSignalPadPosition, eSHAPE.ROUND, ePADTYPE.SIGNAL, szSigPadSize, oLayer.LayerNumber)
                CEngineRef.AddPad_Signal(padSignal)
                ' The entry records only the position; its assignment ID and layer start at 0,
                ' meaning free.
                If oLayer.LayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber Then
                    SignalPad_AssignStatus_LeftColl.Add(New CSignalPadAssignmentStatus(intPadID, 0, 0, ppntSignalPadPosition))
                    CEngineRef.AddHole(New PointF(pad_Ground.PadCenterPoint.X + CEngineRef.STYLE_INGUN_SpaceBetweenPads, pad_Ground.PadCenterPoint.Y), CEngineRef.STYLE_INGUN_Via_Hole_Size, stuHoleLayerData.StartLayer, stuHoleLayerData.EndLayer, eHOLE_TYPE.NORMAL)
                End If
                ' Each next row is one pad spacing further along Y.
                ppntStartOrigin.Y = ppntStartOrigin.Y + CEngineRef.STYLE_INGUN_SpaceBetweenPads
            Next
        Next
        '*************************************************************************************
        '**************************************************************************************


        '*************************************************************************************
        '**************************************************************************************
        '***** RIGHT SIDE
        For Each oLayer In CEngineRef.StackupRef.LayersList

            ' The right column mirrors the left about the coupon length: ground pads sit at
            ' Coupon_Length minus the offset X (for example 1000 - 50 = 950), with signal pads one
            ' spacing inward at 850. Rows share the left column's Y values, so pad k and pad k + 8
            ' face each other.
            Dim ppntStartLocation As New PointF(sngCouponLength - CEngineRef.STYLE_INGUN_FirstStructureOffset.X, CEngineRef.STYLE_INGUN_FirstStructureOffset.Y)
            ppntStartOrigin = ppntStartLocation
            For I = 0 To (intNumPads) - 1
                intPadIndex = (intNumPads + I) + 1
                ' Right pad IDs continue from 9 to 16, row by row in the same Y order as the left
                ' column.
                intPadID = (intNumPads + I) + 1
                '*** GROUND
                Dim pad_Ground As New CCouponPad_Ground(intPadID, New PointF(ppntStartOrigin.X, ppntStartOrigin.Y), eSHAPE.SQUARE, ePADTYPE.GROUND, szGndPadSize, oLayer.LayerNumber)
                CEngineRef.AddPad_Ground(pad_Ground)
                If oLayer.LayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber Then
                    CEngineRef.AddHole(New PointF(ppntStartOrigin.X, ppntStartOrigin.Y), CEngineRef.STYLE_INGUN_Via_Hole_Size, stuHoleLayerData.StartLayer, stuHoleLayerData.EndLayer, eHOLE_TYPE.NORMAL)
                End If

                Dim ppntSignalPadPosition As New PointF(pad_Ground.PadCenterPoint.X - CEngineRef.STYLE_INGUN_SpaceBetweenPads, pad_Ground.PadCenterPoint.Y)

                Dim padSignal As CCouponPad_Signal
                '*** SIGNAL
                If oLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse oLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(oLayer.LayerNumber) = True Then
                    '** These Layer Types you CAN generate the Ground Pads for
                    CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), eSHAPE.ROUND, intPadID, CEngineRef.STYLE_INGUN_Signal_Pad_Size + CEngineRef.STYLE_INGUN_Anti_Pad_Addition_Size, oLayer.LayerNumber)
                End If
                padSignal = New CCouponPad_Signal(0, intPadID, ppntSignalPadPosition, eSHAPE.ROUND, ePADTYPE.SIGNAL, szSigPadSize, oLayer.LayerNumber)
                CEngineRef.AddPad_Signal(padSignal)
                If oLayer.LayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber Then
                    SignalPad_AssignStatus_RightColl.Add(New CSignalPadAssignmentStatus(intPadID, 0, 0, ppntSignalPadPosition))
                    CEngineRef.AddHole(New PointF(pad_Ground.PadCenterPoint.X - CEngineRef.STYLE_INGUN_SpaceBetweenPads, pad_Ground.PadCenterPoint.Y), CEngineRef.STYLE_INGUN_Via_Hole_Size, stuHoleLayerData.StartLayer, stuHoleLayerData.EndLayer, eHOLE_TYPE.NORMAL)
                End If
                ppntStartOrigin.Y = ppntStartOrigin.Y + CEngineRef.STYLE_INGUN_SpaceBetweenPads
            Next
        Next

    End Sub

    ''' <summary>
    ''' Drill span for the coupon, taken from the first and last entries of LayersList; an empty
    ''' stackup falls back to layer 1 for both.
    ''' </summary>
    Private Function Get_DrillHole_StartEnd_Layer() As MConstants_MISC.structHOLELAYER_DATA
        Dim stuHoleLayerData As MConstants_MISC.structHOLELAYER_DATA
        stuHoleLayerData.StartLayer = 1
        stuHoleLayerData.EndLayer = 1

        If CEngineRef.StackupRef.LayersList.Count > 0 Then
            stuHoleLayerData.StartLayer = CEngineRef.StackupRef.LayersList(0).LayerNumber
            stuHoleLayerData.EndLayer = CEngineRef.StackupRef.LayersList(CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
        End If

        Return stuHoleLayerData
    End Function

    ''' <summary>
    ''' CouponSize uses the coupon length as its width and the coupon width as its height, and later
    ''' steps read these values.
    ''' </summary>
    Private Sub Generate_CouponSize()
        CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE_INGUN_Coupon_Length, CEngineRef.STYLE_INGUN_Coupon_Width)
    End Sub

    '' ''''''''''''''''''''''''''''''''''''''''
    Private Sub Generate_Plane_Layers()
        '' ''''''''''''''''''''''''''''''''''''''''
        Dim oLayer As StackLayerData.CLayer
        ' Plane layers, and mixed layers processed as plane, each get one plane band.
        For Each oLayer In CEngineRef.StackupRef.LayersList
            If oLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse _
            oLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse _
         oLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse _
            CEngineRef.IsMixedLayerProcessedAsPlane(oLayer.LayerNumber) = True Then
                ' For example, height 300, cutback 10 and width 1000 give a band 280 wide, centred
                ' at Y 150, from X 10 to X 990 (length 980).
                Dim sngPlaneWidth As Single = CEngineRef.CouponSize.Height - (CEngineRef.PowerPlane_Edge_Cutback * 2) '** gap between a power plane edge and the coupon's edge, both sides
                Dim ppnt_1 As New PointF(0.0 + CEngineRef.PowerPlane_Edge_Cutback, CEngineRef.CouponSize.Height / 2)
                Dim ppnt_2 As New PointF((CEngineRef.CouponSize.Width - CEngineRef.PowerPlane_Edge_Cutback), CEngineRef.CouponSize.Height / 2)
                Dim sngLen As Single = ppnt_2.X - ppnt_1.X
                CEngineRef.AddPlane(ppnt_1, ppnt_2, sngPlaneWidth, sngLen, oLayer.LayerNumber)
            End If
        Next
    End Sub

    '' '''''''''''''''''''''''''''''''''''''''
    Private Sub Generate_Coupon_Outline()
        '' '''''''''''''''''''''''''''''''''''''''
        CEngineRef.AddCouponOutline(New PointF(0.0, 0.0), New PointF(CEngineRef.CouponSize.Width, 0.0))
        ' Together with the edge above, four edges close the CouponSize rectangle from (0,0) to
        ' (Width, Height), each starting where the previous one ended.
        CEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, 0.0), New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height))
        CEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height), New PointF(0.0, CEngineRef.CouponSize.Height))
        CEngineRef.AddCouponOutline(New PointF(0.0, CEngineRef.CouponSize.Height), New PointF(0.0, 0.0))
    End Sub

    ''' <summary>
    ''' Lists every used structure whose type is any coplanar strips or broadside as unsupported for
    ''' this style, without changing the engine and without consulting ToBeGenerated. Generate
    ''' rejects unsupported types through its own type tests instead.
    ''' </summary>
    Public Function GetListOfIncompatibleStructures() As List(Of CUnGeneratedStructure)
        Dim aListOfIncompatible As New List(Of CUnGeneratedStructure)

        For i As Integer = 0 To Me._CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            Dim struct As CStructure = Me._CEngineRef.ImpStructuresRef.StructuresUsedList(i)

            If CStructuresMain.IsTypeAnyCoplanarStrips(struct.Structure_MainType) = True OrElse CStructuresMain.IsTypeOnlyBroadside(struct.Structure_MainType) = True Then
                aListOfIncompatible.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.StructureUnsupportedForStyle))
            End If
        Next
        Return aListOfIncompatible
    End Function

    ''' <summary>
    ''' Launch side chosen from a structure's layer: the first layer is Top, the last is Bottom, and
    ''' any other layer is Either.
    ''' </summary>
    Public Enum eCouponLaunchSide
        Top
        Bottom
        Either
    End Enum

End Class
