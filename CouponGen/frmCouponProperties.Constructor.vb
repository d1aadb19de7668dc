' Prepares the coupon properties form when it is built, after the designer has created its
' controls. The constructor stores the main form, graphics surface, coupon engine and impedance
' structures passed in by the caller, loads custom cursors, and creates a settings object. It then
' sets the form's painting styles, disables the loss coupon tabs if the engine reports them off,
' and copies the main form's restore flag onto a menu item. Last, it attaches mouse handlers to a
' fixed list of value labels and to the text boxes. The engine and main form are read during
' construction, so both must be usable objects when they are passed in.
Imports ControlledImpedanceStructures
Imports ApplicationSettings
Imports CouponEngine

Partial Public NotInheritable Class frmCouponProperties

    ''' <summary>
    ''' Each parameter is only read and copied into a field, and none is reassigned, so ByRef has no
    ''' effect the caller can see here. InitializeComponent must run first, because every later step
    ''' touches controls that it creates.
    ''' </summary>
    Public Sub New(ByRef frmMainForm As frmMain, ByRef a_GraphicsSurface As CMainGraphicsSurface, _
                   ByRef a_CouponEngine As CCouponEngine, ByRef impStructures As CStructuresMain)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()


        ' Add any initialization after the InitializeComponent() call.

        '9-17-2013
        _frmMainRef = frmMainForm

        ' This runs before _gfxSurface, _CEngineRef and _impedanceStructuresRef are assigned
        ' below, so at this point those fields have not yet been set by this constructor.
        Init_LoadCustomCursors()

        _gfxSurface = a_GraphicsSurface

        _CEngineRef = a_CouponEngine
        _impedanceStructuresRef = impStructures

        ' Each form instance creates its own CApplicationSettings object rather than taking one
        ' from the caller.
        _regApplicationSettings = New CApplicationSettings()

        'This should help reduce flicker while mouse moved across form.
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' In WinForms, AllPaintingInWmPaint only takes effect when UserPaint is also true. The two
        ' styles together make the control skip the separate background-erase step.
        Me.SetStyle(ControlStyles.UserPaint, True)
        ' OptimizedDoubleBuffer draws each paint pass into an off-screen buffer and then copies it
        ' to the screen in one step, which is what reduces the flicker.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)

        ' This reads the engine stored just above, so it must come after that assignment. If
        ' a_CouponEngine was Nothing, this line throws a NullReferenceException.
        If (_CEngineRef.LossCouponsEnabled = False) Then
            Disable_LossCoupon_Tabs()
        End If

        ' This reads the flag from the main form reference stored earlier, so the menu item's
        ' checked state matches the main form when the dialog opens. Later changes on either side
        ' are not synced by this constructor.
        CheckMenuItem_AlwaysRestorePropertiesForNewProjects(_frmMainRef.Always_Restore_Properties_ForNewProjects_Flag)

        ' Handlers are attached only after all other setup is done, so none of these mouse events
        ' can reach a label or text box while the form is still being built.
        Assign_Label_EventHandlers()
        Assign_TextBox_EventHandlers()

    End Sub


    ''' <summary>
    ''' Puts every scrubbable value label into one array, so the same five mouse handlers can be
    ''' attached in a single loop instead of by many separate statements. Calling this method twice
    ''' would attach every handler a second time, and each event would then run its handler twice.
    ''' </summary>
    Private Sub Assign_Label_EventHandlers()

        Dim lbl_Array() As Label
        Dim ctr As Integer

        ' The upper bound 167 gives 168 slots, indexed 0 to 167. Every slot must be filled below.
        ' An empty slot stays Nothing, and AddHandler on it throws a NullReferenceException in the
        ' loop. To add a label, raise this bound by one and assign the new last index.
        ReDim lbl_Array(167)

        ' Indices 0 to 7 hold the general labels that are not tied to one coupon style: user text,
        ' power plane cutback, outline and copper thieving.
        lbl_Array(0) = lblUserTextStrokeSize
        lbl_Array(1) = lblUserTextSize
        lbl_Array(2) = lblUserAdditionalCharSpacing
        lbl_Array(3) = lblPowerPlaneEdgeCutback
        lbl_Array(4) = lblCouponOutlineThickness
        lbl_Array(5) = lblCopperThievingSpacing
        lbl_Array(6) = lblCopperThievingPadSize
        lbl_Array(7) = lblCopperThievingMinClearance

        ' Style 4 labels fill indices 8 to 20, and the Style 2/3 group below follows on at 21.
        lbl_Array(8) = lblStyle4_Via_Hole_Size
        lbl_Array(9) = lblStyle4_SpaceBetweenStructures
        lbl_Array(10) = lblStyle4_Signal_Pad_Size
        lbl_Array(11) = lblStyle4_LaunchPadOffsetY_FromCenter
        lbl_Array(12) = lblStyle4_LaunchPadOffsetX_FromEdge
        lbl_Array(13) = lblStyle4_ImpedanceTextStrokeSize
        lbl_Array(14) = lblStyle4_ImpedanceTextSize
        lbl_Array(15) = lblStyle4_ImpedanceTextAdditionalCharSpacing
        lbl_Array(16) = lblStyle4_GuardTraceSeparation
        lbl_Array(17) = lblStyle4_Ground_Pad_Size
        lbl_Array(18) = lblStyle4_CouponWidth
        lbl_Array(19) = lblStyle4_CouponLength
        lbl_Array(20) = lblStyle4_Anti_Pad_Additional_Size

        lbl_Array(21) = lblStyle2_3_Via_Hole_Size
        lbl_Array(22) = lblStyle2_3_SpaceBetweenStructures
        lbl_Array(23) = lblStyle2_3_Signal_Pad_Size
        lbl_Array(24) = lblStyle2_3_PadToEdgeOffset
        lbl_Array(25) = lblStyle2_3_ImpedanceTextStrokeSize
        lbl_Array(26) = lblStyle2_3_ImpedanceTextSize
        lbl_Array(27) = lblStyle2_3_ImpedanceTextAdditionalCharSpacing
        lbl_Array(28) = lblStyle2_3_Ground_Pad_Size
        lbl_Array(29) = lblStyle2_3_CouponWidth
        lbl_Array(30) = lblStyle2_3_CouponLength
        lbl_Array(31) = lblStyle2_3_Anti_Pad_Additional_Size
        lbl_Array(32) = lblStyle2_3_AngledTraceDistance
        lbl_Array(33) = lblStyle2_3_AdditonalStructureYOffset

        ' Style 1 uses indices 34 to 51. Style 1 M, starting at 52, holds the same kinds of label,
        ' but it has SpaceBetweenCoupons where Style 1 has SpaceBetweenStructures.
        lbl_Array(34) = lblStyle1_Via_Hole_Size
        lbl_Array(35) = lblStyle1_TraceLength
        lbl_Array(36) = lblStyle1_SpaceBetweenStructures
        lbl_Array(37) = lblStyle1_Signal_Pad_Size

        lbl_Array(38) = lblStyle1_ImpedanceTextStrokeSize
        lbl_Array(39) = lblStyle1_ImpedanceTextSize
        lbl_Array(40) = lblStyle1_ImpedanceTextOffsetY
        lbl_Array(41) = lblStyle1_ImpedanceTextOffsetX
        lbl_Array(42) = lblStyle1_ImpedanceTextAdditionalCharSpacing

        lbl_Array(43) = lblStyle1_Ground_Pad_Size
        lbl_Array(44) = lblStyle1_FirstStructureOffsetY
        lbl_Array(45) = lblStyle1_FirstStructureOffsetX
        lbl_Array(46) = lblStyle1_CouponWidth
        lbl_Array(47) = lblStyle1_CouponLength
        lbl_Array(48) = lblStyle1_CoplanarWaveguideWidth
        lbl_Array(49) = lblStyle1_CoplanarGroundPadSize
        lbl_Array(50) = lblStyle1_CoplanarGroundHoleSize
        lbl_Array(51) = lblStyle1_Anti_Pad_Additional_Size

        'Style 1 M properties.
        lbl_Array(52) = lblStyle1M_Via_Hole_Size
        lbl_Array(53) = lblStyle1M_TraceLength
        lbl_Array(54) = lblStyle1M_SpaceBetweenCoupons
        lbl_Array(55) = lblStyle1M_Signal_Pad_Size

        lbl_Array(56) = lblStyle1M_ImpedanceTextStrokeSize
        lbl_Array(57) = lblStyle1M_ImpedanceTextSize
        lbl_Array(58) = lblStyle1M_ImpedanceTextOffsetY
        lbl_Array(59) = lblStyle1M_ImpedanceTextOffsetX
        lbl_Array(60) = lblStyle1M_ImpedanceTextAdditionalCharSpacing

        lbl_Array(61) = lblStyle1M_Ground_Pad_Size
        lbl_Array(62) = lblStyle1M_FirstStructureOffsetY
        lbl_Array(63) = lblStyle1M_FirstStructureOffsetX
        lbl_Array(64) = lblStyle1M_CouponWidth
        lbl_Array(65) = lblStyle1M_CouponLength
        lbl_Array(66) = lblStyle1M_CoplanarWaveguideWidth
        lbl_Array(67) = lblStyle1M_CoplanarGroundPadSize
        lbl_Array(68) = lblStyle1M_CoplanarGroundHoleSize
        lbl_Array(69) = lblStyle1M_Anti_Pad_Additional_Size

        'Style SMA 2 properties.
        lbl_Array(70) = lblStyle_SMA2_Via_Hole_Size
        ' The SMA2 group, indices 70 to 83, has no spacing label, so it is shorter than the Style
        ' 1 groups.
        lbl_Array(71) = lblStyle_SMA2_TraceLength

        lbl_Array(72) = lblStyle_SMA2_Signal_Pad_Size

        lbl_Array(73) = lblStyle_SMA2_ImpedanceTextStrokeSize
        lbl_Array(74) = lblStyle_SMA2_ImpedanceTextSize
        lbl_Array(75) = lblStyle_SMA2_ImpedanceTextOffsetY
        lbl_Array(76) = lblStyle_SMA2_ImpedanceTextOffsetX
        lbl_Array(77) = lblStyle_SMA2_ImpedanceTextAdditionalCharSpacing

        lbl_Array(78) = lblStyle_SMA2_Ground_Pad_Size
        lbl_Array(79) = lblStyle_SMA2_FirstStructureOffsetY
        lbl_Array(80) = lblStyle_SMA2_FirstStructureOffsetX
        lbl_Array(81) = lblStyle_SMA2_CouponWidth
        lbl_Array(82) = lblStyle_SMA2_CouponLength
        lbl_Array(83) = lblStyle_SMA2_Anti_Pad_Additional_Size

        ' SMA1 uses indices 84 to 96 and holds the same kinds of label as the Style 2/3 group.
        lbl_Array(84) = lblStyle_SMA1_Via_Hole_Size
        lbl_Array(85) = lblStyle_SMA1_SpaceBetweenStructures
        lbl_Array(86) = lblStyle_SMA1_Signal_Pad_Size
        lbl_Array(87) = lblStyle_SMA1_PadToEdgeOffset
        lbl_Array(88) = lblStyle_SMA1_ImpedanceTextStrokeSize
        lbl_Array(89) = lblStyle_SMA1_ImpedanceTextSize
        lbl_Array(90) = lblStyle_SMA1_ImpedanceTextAdditionalCharSpacing
        lbl_Array(91) = lblStyle_SMA1_Ground_Pad_Size
        lbl_Array(92) = lblStyle_SMA1_CouponWidth
        lbl_Array(93) = lblStyle_SMA1_CouponLength
        lbl_Array(94) = lblStyle_SMA1_Anti_Pad_Additional_Size
        lbl_Array(95) = lblStyle_SMA1_AngledTraceDistance
        lbl_Array(96) = lblStyle_SMA1_AdditonalStructureYOffset


        ' The RIE group uses indices 97 to 109. It has no impedance-text labels but adds trace
        ' angle, reference trace length and test trace length.
        lbl_Array(97) = lblStyle_RIE_ZigZag_Routing_TestTraceSegmentLength
        lbl_Array(98) = lblStyle_RIE_Via_Hole_Size
        lbl_Array(99) = lblStyle_RIE_TraceAngle
        lbl_Array(100) = lblStyle_RIE_TestTraceLength
        lbl_Array(101) = lblStyle_RIE_SpacingBetweenStructures
        lbl_Array(102) = lblStyle_RIE_Signal_Pad_Size
        lbl_Array(103) = lblStyle_RIE_ReferenceTraceLength
        lbl_Array(104) = lblStyle_RIE_Ground_Pad_Size
        lbl_Array(105) = lblStyle_RIE_FirstStructureOffsetY
        lbl_Array(106) = lblStyle_RIE_FirstStructureOffsetX
        lbl_Array(107) = lblStyle_RIE_CouponWidth
        lbl_Array(108) = lblStyle_RIE_CouponLength
        lbl_Array(109) = lblStyle_RIE_Anti_Pad_Additional_Size

        ' The Ingun group uses indices 110 to 119, and it has a coupon length label but no coupon
        ' width label.
        lbl_Array(110) = lblStyle_Ingun_Via_Hole_Size
        lbl_Array(111) = lblStyle_Ingun_TestTraceLength
        lbl_Array(112) = lblStyle_Ingun_Signal_Pad_Size
        lbl_Array(113) = lblStyle_Ingun_ImpedanceTextStrokeSize
        lbl_Array(114) = lblStyle_Ingun_ImpedanceTextSize
        lbl_Array(115) = lblStyle_Ingun_ImpedanceTextAdditionalCharSpacing
        lbl_Array(116) = lblStyle_Ingun_Ground_Pad_Size
        lbl_Array(117) = lblStyle_Ingun_FirstStructureOffsetX
        lbl_Array(118) = lblStyle_Ingun_CouponLength
        lbl_Array(119) = lblStyle_Ingun_Anti_Pad_Additional_Size

        ' The ATLAS GGB SET2DIL REV3 group uses indices 120 to 132.
        lbl_Array(120) = lblStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength
        lbl_Array(121) = lblStyle_ATLAS_GGB_SET2DIL_REV3_SpacingBetweenStructures
        lbl_Array(122) = lblStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_TestPads_Spacing
        lbl_Array(123) = lblStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth

        lbl_Array(124) = lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize
        lbl_Array(125) = lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize
        lbl_Array(126) = lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing

        lbl_Array(127) = lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetY
        lbl_Array(128) = lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetX
        lbl_Array(129) = lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_TraceAngle
        lbl_Array(130) = lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width
        lbl_Array(131) = lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length
        lbl_Array(132) = lblStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Additional_Size

        ' The ATLAS SPP group uses indices 133 to 145, with separate single-ended and differential
        ' trace lengths.
        lbl_Array(133) = lblStyle_ATLAS_SPP_Coupon_Length
        lbl_Array(134) = lblStyle_ATLAS_SPP_Coupon_Width
        lbl_Array(135) = lblStyle_ATLAS_SPP_FirstStructureOffsetX
        lbl_Array(136) = lblStyle_ATLAS_SPP_FirstStructureOffsetY
        lbl_Array(137) = lblStyle_ATLAS_SPP_Reference_To_Test_Spacing
        lbl_Array(138) = lblStyle_ATLAS_SPP_SpacingBetweenStructures
        lbl_Array(139) = lblStyle_ATLAS_SPP_SE_TestTraceLength
        lbl_Array(140) = lblStyle_ATLAS_SPP_SE_Ref_TraceLength
        lbl_Array(141) = lblStyle_ATLAS_SPP_DIFF_TestTraceLength
        lbl_Array(142) = lblStyle_ATLAS_SPP_DIFF_Ref_TraceLength
        lbl_Array(143) = lblStyle_ATLAS_SPP_ImpedanceTextSize
        lbl_Array(144) = lblStyle_ATLAS_SPP_ImpedanceTextStrokeSize
        lbl_Array(145) = lblStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing

        ' ATLAS DELTA L3 uses indices 146 to 157, with three test trace lengths: short, medium and
        ' long.
        lbl_Array(146) = lblStyle_ATLAS_DELTA_L3_Coupon_Length
        lbl_Array(147) = lblStyle_ATLAS_DELTA_L3_Coupon_Width
        lbl_Array(148) = lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetX
        lbl_Array(149) = lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetY
        lbl_Array(150) = lblStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size
        lbl_Array(151) = lblStyle_ATLAS_DELTA_L3_TestTraceLength_Short
        lbl_Array(152) = lblStyle_ATLAS_DELTA_L3_TestTraceLength_Medium
        lbl_Array(153) = lblStyle_ATLAS_DELTA_L3_TestTraceLength_Long
        lbl_Array(154) = lblStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle
        lbl_Array(155) = lblStyle_ATLAS_DELTA_L3_ImpedanceTextSize
        lbl_Array(156) = lblStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize
        lbl_Array(157) = lblStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing

        ' ATLAS DELTA L4 uses indices 158 to 167. Unlike L3 it has no anti-pad or fibre weave
        ' label. Index 167 is the array's last slot, which matches the bound set by the ReDim.
        lbl_Array(158) = lblStyle_ATLAS_DELTA_L4_Coupon_Length
        lbl_Array(159) = lblStyle_ATLAS_DELTA_L4_Coupon_Width
        lbl_Array(160) = lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetX
        lbl_Array(161) = lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetY
        lbl_Array(162) = lblStyle_ATLAS_DELTA_L4_TestTraceLength_Short
        lbl_Array(163) = lblStyle_ATLAS_DELTA_L4_TestTraceLength_Medium
        lbl_Array(164) = lblStyle_ATLAS_DELTA_L4_TestTraceLength_Long
        lbl_Array(165) = lblStyle_ATLAS_DELTA_L4_ImpedanceTextSize
        lbl_Array(166) = lblStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize
        lbl_Array(167) = lblStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing


        ' Length - 1 is 167 here, so the loop visits every slot once. If you add a label, no
        ' change is needed in the loop itself, only in the ReDim bound and the assignments.
        For ctr = 0 To lbl_Array.Length - 1

            ' Every label is given the same five handler methods, so a single set of handlers
            ' serves all 168 labels rather than one set per label.
            AddHandler lbl_Array(ctr).MouseMove, AddressOf lblValueChange_MouseMove_Event
            AddHandler lbl_Array(ctr).MouseEnter, AddressOf LabelScrub_MouseEnter
            AddHandler lbl_Array(ctr).MouseDown, AddressOf LabelScrub_MouseDown
            AddHandler lbl_Array(ctr).MouseLeave, AddressOf lblScrub_MouseLeave
            AddHandler lbl_Array(ctr).MouseUp, AddressOf lblScrub_MouseUp

        Next


    End Sub


End Class
