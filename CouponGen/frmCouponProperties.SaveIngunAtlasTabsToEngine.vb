' Copies values from the style tabs of the coupon properties form into matching members of the
' shared engine object _CEngineRef, and loads engine members back into the form. Each Save routine
' first parses its text boxes with CSng (and, for some styles, a combo selection with CInt). Then,
' unless _blnIsScrubbing is set, it also copies check boxes and radio groups, so while scrubbing
' only the numeric fields reach the engine. Radio groups map to enum or integer values and leave
' the engine member as it was when no button in the group is checked.
' Load_CouponEngine_Members_To_Form either refreshes just the selected tab or refreshes every tab
' with _blnCombo_CheckBox_Radio_InitMode held True.
Imports CouponEngine

Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the INGUN tab's sizes, trace length and impedance text settings into the engine, then
    ''' its show flags and insertion sequence indicator choice.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_Style_INGUN_Properties()

        '=============
        With _CEngineRef

            ' CSng parses with the current culture, so "2.5" gives 2.5 where the decimal mark is a
            ' dot. Empty or non-numeric text raises InvalidCastException; members assigned earlier
            ' in this routine keep their new values and later ones stay unchanged.
            .STYLE_INGUN_Coupon_Length = CSng(txtStyle_Ingun_CouponLength.Text)
            .STYLE_INGUN_Signal_Pad_Size = CSng(txtStyle_Ingun_Signal_Pad_Size.Text)
            .STYLE_INGUN_Ground_Pad_Size = CSng(txtStyle_Ingun_Ground_Pad_Size.Text)
            .STYLE_INGUN_Anti_Pad_Addition_Size = CSng(txtStyle_Ingun_Anti_Pad_Additional_Size.Text)
            .STYLE_INGUN_Via_Hole_Size = CSng(txtStyle_Ingun_Via_Hole_Size.Text)
            ' Only X comes from the form. Y is read back from the engine's current offset, so an
            ' offset of (1, 3) with "5" in the text box becomes (5, 3).
            .STYLE_INGUN_FirstStructureOffset = New PointF(CSng(txtStyle_Ingun_FirstStructureOffsetX.Text), .STYLE_INGUN_FirstStructureOffset.Y)
            .STYLE_INGUN_TestTraceLength = CSng(txtStyle_Ingun_TestTraceLength.Text)

            .STYLE_INGUN_ImpedanceTextSize = CSng(txtStyle_Ingun_ImpedanceTextSize.Text)
            .STYLE_INGUN_ImpedanceTextStrokeSize = CSng(txtStyle_Ingun_ImpedanceTextStrokeSize.Text)
            .STYLE_INGUN_ImpedanceTextAdditionalCharSpacing = CSng(txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing.Text)

            ' While scrubbing, the routine stops here, so the check boxes and radio buttons below
            ' are not copied and the engine keeps its previous values for them.
            If (_blnIsScrubbing) Then Exit Sub

            .STYLE_INGUN_ImpedanceText_ShowImpedance = CheckBox_Style_Ingun_Show_Impedance.Checked
            .STYLE_INGUN_ImpedanceText_ShowTolerance = CheckBox_Style_Ingun_Show_Tolerance.Checked

            ' The three buttons map to OFF, SYMBOLS and NUMBERS. If none is checked, no branch
            ' runs and the engine member is left as it was.
            If (RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF.Checked) Then
                .STYLE_INGUN_Insertion_Sequence_Indicators = MConstants_MISC.eINGUN_INSERTION_SEQ_INDICATORS.OFF
            ElseIf (RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC.Checked) Then
                .STYLE_INGUN_Insertion_Sequence_Indicators = MConstants_MISC.eINGUN_INSERTION_SEQ_INDICATORS.SYMBOLS
            ElseIf (RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC.Checked) Then
                .STYLE_INGUN_Insertion_Sequence_Indicators = MConstants_MISC.eINGUN_INSERTION_SEQ_INDICATORS.NUMBERS
            End If
        End With

    End Sub


    ''' <summary>
    ''' Writes the DELTA_L3 tab into the engine, including fibre weave settings for whichever trace
    ''' length is selected, then, when not scrubbing, auto width, line count and via stub mode.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_Style_ATLAS_DELTA_L3_Properties()

        '=============

        With _CEngineRef
            .STYLE_ATLAS_DELTA_L3_Coupon_Length = CSng(txtStyle_ATLAS_DELTA_L3_Coupon_Length.Text)
            .STYLE_ATLAS_DELTA_L3_Coupon_Width = CSng(txtStyle_ATLAS_DELTA_L3_Coupon_Width.Text)
            .STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size = CSng(txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size.Text)
            .STYLE_ATLAS_DELTA_L3_FirstStructureOffset = New PointF(CSng(txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX.Text), CSng(txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY.Text))
            ' The Short, Med and Long text boxes feed the 2Inch, 5Inch and 10Inch members
            ' respectively.
            .STYLE_ATLAS_DELTA_L3_TestTraceLength_2Inch = CSng(txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short.Text)
            .STYLE_ATLAS_DELTA_L3_TestTraceLength_5Inch = CSng(txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med.Text)
            .STYLE_ATLAS_DELTA_L3_TestTraceLength_10Inch = CSng(txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long.Text)
            .STYLE_ATLAS_DELTA_L3_ImpedanceTextSize = CSng(txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize.Text)
            .STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize = CSng(txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize.Text)
            .STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing = CSng(txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing.Text)

            ' One angle text box and one segments combo serve all three fibre weave lengths. The
            ' checked radio button decides which pair of members receives them, and the other two
            ' pairs keep their stored values.
            If (RadioButton_DELTA_L3_FibreWeave_Long.Checked) Then
                .STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long = CSng(txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text)
                ' SelectedItem must be set and its text must convert to an integer, e.g. "4" gives
                ' 4. A missing selection fails on ToString.
                .STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Long = CInt(cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem.ToString)
            ElseIf (RadioButton_DELTA_L3_FibreWeave_Medium.Checked) Then
                .STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium = CSng(txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text)
                .STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Medium = CInt(cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem.ToString)
            ElseIf (RadioButton_DELTA_L3_FibreWeave_Short.Checked) Then
                .STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short = CSng(txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text)
                .STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Short = CInt(cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem.ToString)
            End If


            ' This check comes after the fibre weave block, so the angle and segments are still
            ' saved while scrubbing.
            If (_blnIsScrubbing) Then Exit Sub


            .STYLE_ATLAS_DELTA_L3_Coupon_AutoWidth = chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth.Checked

            ' A single-line If continued with an underscore. It stores 2 or 3, and leaves the
            ' member unchanged if neither button is checked.
            If (RadioButton_DELTA_L3_2_Line.Checked) Then .STYLE_ATLAS_DELTA_L3__2OR3_Line = 2 _
            Else If (RadioButton_DELTA_L3_3_Line.Checked) Then .STYLE_ATLAS_DELTA_L3__2OR3_Line = 3

            ' Covers all three via stub values, MIN_LENGTH_STUB, MAX_LENGTH_STUB and OFF. With no
            ' button checked, the engine value stays as it was.
            If (RadioButton_DELTA_L3_ViaStubMode_MinLength.Checked) Then .STYLE_ATLAS_DELTA_L3_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB _
            Else If (RadioButton_DELTA_L3_ViaStubMode_MaxLength.Checked) Then .STYLE_ATLAS_DELTA_L3_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB _
            Else If (RadioButton_DELTA_L3_ViaStubMode_None.Checked) Then .STYLE_ATLAS_DELTA_L3_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF

        End With

    End Sub

    ''' <summary>
    ''' Same pattern as the DELTA_L3 routine, but with no anti-pad size and no fibre weave fields.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_Style_ATLAS_DELTA_L4_Properties()

        '=============

        With _CEngineRef
            .STYLE_ATLAS_DELTA_L4_Coupon_Length = CSng(txtStyle_ATLAS_DELTA_L4_Coupon_Length.Text)
            .STYLE_ATLAS_DELTA_L4_Coupon_Width = CSng(txtStyle_ATLAS_DELTA_L4_Coupon_Width.Text)
            .STYLE_ATLAS_DELTA_L4_FirstStructureOffset = New PointF(CSng(txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX.Text), CSng(txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY.Text))
            ' Here the member names match the Short, Medium and Long text boxes directly.
            .STYLE_ATLAS_DELTA_L4_TestTraceLength_Short = CSng(txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short.Text)
            .STYLE_ATLAS_DELTA_L4_TestTraceLength_Medium = CSng(txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med.Text)
            .STYLE_ATLAS_DELTA_L4_TestTraceLength_Long = CSng(txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long.Text)
            .STYLE_ATLAS_DELTA_L4_ImpedanceTextSize = CSng(txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize.Text)
            .STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize = CSng(txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize.Text)
            .STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing = CSng(txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing.Text)


            ' Stops before the auto width, line count and via stub controls when scrubbing.
            If (_blnIsScrubbing) Then Exit Sub


            .STYLE_ATLAS_DELTA_L4_Coupon_AutoWidth = chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth.Checked

            If (RadioButton_DELTA_L4_2_Line.Checked) Then .STYLE_ATLAS_DELTA_L4__2OR3_Line = 2 _
            Else If (RadioButton_DELTA_L4_3_Line.Checked) Then .STYLE_ATLAS_DELTA_L4__2OR3_Line = 3

            If (RadioButton_DELTA_L4_ViaStubMode_MinLength.Checked) Then .STYLE_ATLAS_DELTA_L4_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB _
            Else If (RadioButton_DELTA_L4_ViaStubMode_MaxLength.Checked) Then .STYLE_ATLAS_DELTA_L4_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB _
            Else If (RadioButton_DELTA_L4_ViaStubMode_None.Checked) Then .STYLE_ATLAS_DELTA_L4_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF

        End With

    End Sub

    ''' <summary>
    ''' Writes the GGB_SET2DIL_SET2SEIL_REV3 tab into the engine: geometry, spacing, text settings,
    ''' fibre weave and reference trace width, then the mode flags and via stub mode when not
    ''' scrubbing.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Properties()

        '=========================
        With _CEngineRef
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length.Text)
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width.Text)
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size.Text)

            ' Unlike INGUN, both X and Y of the offset come from text boxes.
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset = New PointF(CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX.Text) _
                , CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY.Text))
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing.Text)
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures.Text)
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength.Text)

            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize.Text)
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize.Text)
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing.Text)

            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle.Text)
            ' Needs a selected combo item whose text is an integer. There is one fibre weave angle
            ' and one segment count for this style.
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments = CInt(cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.SelectedItem.ToString)
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth = CSng(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth.Text)


            ' Everything above, including fibre weave and reference trace width, is saved even
            ' while scrubbing.
            If (_blnIsScrubbing) Then Exit Sub


            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth = chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth.Checked

            ' Inline and dual launch are separate check boxes, so the engine can receive True for
            ' both at once.
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline = chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine.Checked
            .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode = chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.Checked

            ' This style sets only MIN_LENGTH_STUB or MAX_LENGTH_STUB here, and OFF is never assigned.
            ' With neither radio checked, the engine value is unchanged.
            If (RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength.Checked) Then .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB _
            Else If (RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength.Checked) Then .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB

        End With

    End Sub

    ''' <summary>
    ''' Writes the SPP tab into the engine, keeping separate test and reference trace lengths for
    ''' the SE and DIFF variants, then auto width, inline mode and via stub mode when not scrubbing.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_Style_ATLAS_SPP_Properties()

        '=============
        With _CEngineRef
            .STYLE_ATLAS_SPP_Coupon_Length = CSng(txtStyle_ATLAS_SPP_Coupon_Length.Text)
            .STYLE_ATLAS_SPP_Coupon_Width = CSng(txtStyle_ATLAS_SPP_Coupon_Width.Text)
            .STYLE_ATLAS_SPP_FirstStructureOffset = New PointF(CSng(txtStyle_ATLAS_SPP_FirstStructureOffsetX.Text), CSng(txtStyle_ATLAS_SPP_FirstStructureOffsetY.Text))
            .STYLE_ATLAS_SPP_Reference_To_Test_Spacing = CSng(txtStyle_ATLAS_SPP_Reference_To_Test_Spacing.Text)
            .STYLE_ATLAS_SPP_SpaceBetweenStructures = CSng(txtStyle_ATLAS_SPP_SpacingBetweenStructures.Text)
            ' The SE and DIFF structures each get their own test and reference lengths, four
            ' values in all.
            .STYLE_ATLAS_SPP_SE_TestTraceLength = CSng(txtStyle_ATLAS_SPP_SE_TestTraceLength.Text)
            .STYLE_ATLAS_SPP_SE_Reference_TraceLength = CSng(txtStyle_ATLAS_SPP_SE_Ref_TraceLength.Text)
            .STYLE_ATLAS_SPP_DIFF_TestTraceLength = CSng(txtStyle_ATLAS_SPP_DIFF_TestTraceLength.Text)
            .STYLE_ATLAS_SPP_DIFF_Reference_TraceLength = CSng(txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength.Text)
            .STYLE_ATLAS_SPP_ImpedanceTextSize = CSng(txtStyle_ATLAS_SPP_ImpedanceTextSize.Text)
            .STYLE_ATLAS_SPP_ImpedanceTextStrokeSize = CSng(txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize.Text)
            .STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing = CSng(txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing.Text)


            If (_blnIsScrubbing) Then Exit Sub


            .STYLE_ATLAS_SPP_Coupon_AutoWidth = chk_Style_ATLAS_SPP_Coupon_AutoWidth.Checked
            .STYLE_ATLAS_SPP_Mode_Inline = chk_Style_ATLAS_SPP_Mode_InLine.Checked

            ' This style can store any of the three via stub values, including OFF.
            If RadioButton_SPP_ViaStubMode_OFF.Checked Then
                .STYLE_ATLAS_SPP_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF
            ElseIf RadioButton_SPP_ViaStubMode_MinLength.Checked Then
                .STYLE_ATLAS_SPP_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB
            ElseIf RadioButton_SPP_ViaStubMode_MaxLength.Checked Then
                .STYLE_ATLAS_SPP_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB
            End If

        End With

    End Sub

    ''' <summary>
    ''' With Minimal_ImpedanceOnly, refreshes only the tab named in _CurrentSelectedTabName; with
    ''' any other mode, refreshes every tab through the all-tabs loader.
    ''' </summary>
    Friend Sub Load_CouponEngine_Members_To_Form(peUpdateMode As eUPDATE_MODE)

        Select Case peUpdateMode
            Case frmCouponProperties.eUPDATE_MODE.Minimal_ImpedanceOnly

                ' For a single-tab refresh the flag is False, not set True around the load as it
                ' is in the full refresh.
                _blnCombo_CheckBox_Radio_InitMode = False

                ' Matched against the stored tab page name string. A name with no matching Case
                ' loads nothing and raises no error.
                Select Case _CurrentSelectedTabName

                    Case "TabPage_GlobalSettings" : Load_CouponEngine_Members_To_Form_Global_Properties()
                    Case "TabPage_CopperThieving" : Load_CouponEngine_Members_To_Form_CopperThieving_Properties()
                    Case "TabPage_CouponStyle1" : Load_CouponEngine_Members_To_Form_Style1_Properties()
                    Case "TabPage_CouponStyle1M" : Load_CouponEngine_Members_To_Form_Style1M_Properties()
                    Case "TabPage_CouponStyle2_3" : Load_CouponEngine_Members_To_Form_Style2_3_Properties()
                    Case "TabPage_CouponStyle4" : Load_CouponEngine_Members_To_Form_Style4_Properties()
                    Case "TabPage_CouponStyle_SMA1" : Load_CouponEngine_Members_To_Form_StyleSMA1_Properties()
                    Case "TabPage_CouponStyle_SMA2" : Load_CouponEngine_Members_To_Form_StyleSMA2_Properties()
                    Case "TabPage_CouponStyle_RIE" : Load_CouponEngine_Members_To_Form_StyleRIE_Properties()
                    Case "TabPage_CouponStyle_Ingun" : Load_CouponEngine_Members_To_Form_Style_INGUN_Properties()
                    Case "TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3" : Load_CouponEngine_Members_To_Form_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Properties()
                    Case "TabPage_CouponStyle_ATLAS_SPP" : Load_CouponEngine_Members_To_Form_Style_ATLAS_SPP_Properties()
                    Case "TabPage_CouponStyle_ATLAS_DELTA_L3" : Load_CouponEngine_Members_To_Form_Style_ATLAS_DELTA_L3_Properties()
                    Case "TabPage_CouponStyle_ATLAS_DELTA_L4" : Load_CouponEngine_Members_To_Form_Style_ATLAS_DELTA_L4_Properties()
                End Select

            ' Every mode other than Minimal_ImpedanceOnly takes this full reload.
            Case Else

                ' The flag is True only for the duration of the all-tab load and is set back to
                ' False right after it returns.
                _blnCombo_CheckBox_Radio_InitMode = True
                Load_CouponEngine_Members_To_Form_All_Tabs()
                _blnCombo_CheckBox_Radio_InitMode = False

        End Select
    End Sub
End Class
