Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    Private Function Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(ByVal sngCurrentStoredValue As Single) As Single


        ' Empty or non-numeric text is replaced with the stored value, so a cleared field reverts
        ' instead of throwing. A comma or period decimal written by ToString is still read by
        ' ToSingle_Fixed_Decimal.
        If _CurrentTextBox_Scrubbed.Text.Length = 0 Then
            _CurrentTextBox_Scrubbed.Text = sngCurrentStoredValue.ToString()
        ElseIf Not IsNumeric(_CurrentTextBox_Scrubbed.Text) Then
            _CurrentTextBox_Scrubbed.Text = sngCurrentStoredValue.ToString()
        End If

        Return ToSingle_Fixed_Decimal(_CurrentTextBox_Scrubbed.Text)

    End Function

    Private Function Get_CurrentScrubbed_TextBox_NewProperty_Value_Integer(ByVal pintCurrentStoredValue As Integer) As Integer


        If _CurrentTextBox_Scrubbed.Text.Length = 0 Then
            _CurrentTextBox_Scrubbed.Text = pintCurrentStoredValue.ToString()
        ElseIf Not IsNumeric(_CurrentTextBox_Scrubbed.Text) Then
            _CurrentTextBox_Scrubbed.Text = pintCurrentStoredValue.ToString()
        End If

        ' CInt rounds fractions to the nearest even integer, e.g. 2.5 gives 2 and 3.5 gives 4. It
        ' throws OverflowException outside the Integer range.
        Return CInt(_CurrentTextBox_Scrubbed.Text)

    End Function

    Private Function ToSingle_Fixed_Decimal(ByVal stringNum As String) As Single
        ' Any of the considered separators is treated as a decimal point
        '   and replaced with the first one before parsing.

        ' Create a numberformat object.
        Dim Seperators() As String = New String() {".", ",", ";", ":"}
        Dim strTyped As String = stringNum
        ' A new NumberFormatInfo starts from invariant settings, so this parse does not follow the
        ' current culture.
        Dim nfi As New System.Globalization.NumberFormatInfo
        If Seperators.Length = 0 Then
            nfi = System.Globalization.CultureInfo.CurrentCulture.NumberFormat
        Else
            nfi.NumberDecimalSeparator = Seperators(0)
            For i = 0 To UBound(Seperators)
                ' Group and currency separators are set to strings that match none of the
                ' separators. This way no typed character is read as a thousands mark, and every
                ' separator can act as the decimal point.
                If nfi.NumberGroupSeparator = Seperators(i) Then nfi.NumberGroupSeparator = Seperators(i) Else nfi.NumberGroupSeparator = "N/A1"
                If nfi.CurrencyGroupSeparator = Seperators(i) Then nfi.CurrencyGroupSeparator = Seperators(i) Else nfi.CurrencyGroupSeparator = "N/A2"
                If nfi.CurrencyDecimalSeparator = Seperators(i) Then nfi.CurrencyDecimalSeparator = Seperators(i) Else nfi.CurrencyDecimalSeparator = "N/A3"
                ' Comma, semicolon and colon become a period, e.g. "2,54" or "2:54" parses as
                ' 2.54. Text with two separators such as "1.234,5" becomes "1.234.5", which does
                ' not parse this way.
                If i > 0 Then stringNum = stringNum.Replace(Seperators(i), Seperators(0))
            Next i
        End If
        ' Parse the numeric substring. Text that the culture check accepted with a group
        ' separator and a decimal point, such as "1,234.5", is read as that check reads it.
        Dim sngValue As Single
        If Single.TryParse(stringNum, Globalization.NumberStyles.Float Or Globalization.NumberStyles.AllowThousands, nfi, sngValue) Then Return sngValue
        Return CSng(strTyped)
    End Function

    ''' <summary>
    ''' Returns True when the character must be rejected. 3, 22 and 26 are Ctrl+C, Ctrl+V and
    ''' Ctrl+Z, let through so clipboard and undo still work. Pasted text is not checked here, so
    ''' the Get_ methods must still handle non-numeric text.
    ''' </summary>
    Private Function TrapKey(ByVal a_CharCode As Integer) As Boolean
        Dim pTrapKey As Boolean = False
        'a_CharCode: 
        '   48-57 = 0 - 9 
        '   44 = , 
        '   46 = .
        '   08 = backspace
        '   03, 22, 26 = stupid copy and paste keystroke thing. 
        '   13 = enter
        If (a_CharCode >= 48 And a_CharCode <= 57) OrElse a_CharCode = 8 OrElse a_CharCode = 44 OrElse a_CharCode = 46 _
            OrElse a_CharCode = 3 OrElse a_CharCode = 22 OrElse a_CharCode = 26 Then
            'numbers
            pTrapKey = False
        ElseIf a_CharCode = 13 Then
            'enter
            pTrapKey = False
        Else
            pTrapKey = True
        End If

        Return pTrapKey
    End Function

    ''' <summary>
    ''' Same as TrapKey plus 45 (minus). The minus is accepted at any position, not only first.
    ''' </summary>
    Private Function TrapKey_With_Minus(ByVal a_CharCode As Integer) As Boolean
        Dim pTrapKey As Boolean = False
        'a_CharCode: 
        '   48-57 = 0 - 9 
        '   44 = , 
        '   46 = .
        '   45 = -
        '   08 = backspace
        '   03, 22, 26 = stupid copy and paste keystroke thing. 
        '   13 = enter
        If (a_CharCode >= 48 And a_CharCode <= 57) OrElse a_CharCode = 8 OrElse a_CharCode = 44 OrElse a_CharCode = 46 _
            OrElse a_CharCode = 3 OrElse a_CharCode = 22 OrElse a_CharCode = 26 OrElse a_CharCode = 45 Then
            'numbers
            'minus
            pTrapKey = False
        ElseIf a_CharCode = 13 Then
            'enter
            pTrapKey = False
        Else
            pTrapKey = True
        End If

        Return pTrapKey
    End Function

    ''' <summary>
    ''' Like TrapKey without comma and period, so only whole numbers can be typed.
    ''' </summary>
    Private Function Trapkey_IntegerValues_Only(ByVal a_CharCode As Integer) As Boolean
        Dim pTrapKey As Boolean = False
        'a_CharCode: 
        '   48-57 = 0 - 9 
        '   08 = backspace
        '   03, 22, 26 = stupid copy and paste keystroke thing. 
        '   13 = enter
        If (a_CharCode >= 48 And a_CharCode <= 57) OrElse a_CharCode = 8 _
            OrElse a_CharCode = 3 OrElse a_CharCode = 22 OrElse a_CharCode = 26 Then
            'numbers
            pTrapKey = False
        ElseIf a_CharCode = 13 Then
            'enter
            pTrapKey = False
        Else
            pTrapKey = True
        End If

        Return pTrapKey
    End Function

    Private Sub LabelScrub_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)

        ' The cursor is only assigned when it differs, so repeated enters leave it as is.
        If Me.Cursor = Cursor_ScrubberHand Then
            'Do nothing
        Else
            Me.Cursor = Cursor_ScrubberHand
        End If
    End Sub

    ''' <summary>
    ''' Makes pTextBox the scrub target and highlights it. A width field whose auto-width box is
    ''' checked stays unhighlighted.
    ''' </summary>
    Private Function SetScrubbed_TextBox_And_Get_Starting_Value_Floating(ByRef pTextBox As TextBox) As Single

        Dim pScrubbed_TextBox_Name As String = ""

        _CurrentTextBox_Scrubbed = pTextBox
        pScrubbed_TextBox_Name = _CurrentTextBox_Scrubbed.Name

        Select Case pScrubbed_TextBox_Name

            Case "txtStyle1_CouponWidth"
                If chk_Style1_CouponAutoWidth.Checked = True Then
                    'Some suitable no-no here
                Else
                    txtStyle1_CouponWidth.BackColor = _clrTextBoxHighlightColor
                End If


            Case "txtStyle2_3_CouponWidth"
                If chk_Style2_3_CouponAutoWidth.Checked = True Then
                    'Some suitable no-no here   
                Else
                    txtStyle2_3_CouponWidth.BackColor = _clrTextBoxHighlightColor
                End If

            Case "txtStyle_SMA1_CouponWidth"
                If chk_Style_SMA1_CouponAutoWidth.Checked = True Then
                    'Some suitable no-no here   
                Else
                    txtStyle_SMA1_CouponWidth.BackColor = _clrTextBoxHighlightColor
                End If

            Case "txtStyle_SMA2_CouponWidth"
                If chk_Style_SMA2_CouponAutoWidth.Checked = True Then
                    'Some suitable no-no here   
                Else
                    txtStyle_SMA2_CouponWidth.BackColor = _clrTextBoxHighlightColor
                End If

            Case "txtStyle_RIE_CouponWidth"
                If chk_Style_RIE_CouponAutoWidth.Checked = True Then
                    'Some suitable no-no here   
                Else
                    txtStyle_RIE_CouponWidth.BackColor = _clrTextBoxHighlightColor
                End If

            Case "txtStyle4_CouponWidth"
                If chk_Style4_CouponAutoWidth.Checked = True Then
                    'Some suitable no-no here   
                Else
                    txtStyle4_CouponWidth.BackColor = _clrTextBoxHighlightColor
                End If

            ' This field has no auto-width checkbox and is never highlighted.
            Case "txtStyle_Ingun_CouponWidth"

            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width"
                If chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth.Checked = True Then
                    'Some suitable no-no here   
                Else
                    txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width.BackColor = _clrTextBoxHighlightColor
                End If

            Case "txtStyle_ATLAS_SPP_Coupon_Width"
                If chk_Style_ATLAS_SPP_Coupon_AutoWidth.Checked = True Then
                    'Some suitable no-no here   
                Else
                    txtStyle_ATLAS_SPP_Coupon_Width.BackColor = _clrTextBoxHighlightColor
                End If

            Case "txtStyle_ATLAS_DELTA_L3_Coupon_Width"
                If chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth.Checked = True Then
                    'Some suitable no-no here   
                Else
                    txtStyle_ATLAS_DELTA_L3_Coupon_Width.BackColor = _clrTextBoxHighlightColor
                End If

            Case "txtStyle_ATLAS_DELTA_L4_Coupon_Width"
                If chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth.Checked = True Then
                    'Some suitable no-no here   
                Else
                    txtStyle_ATLAS_DELTA_L4_Coupon_Width.BackColor = _clrTextBoxHighlightColor
                End If

            ' Any box not listed above is always highlighted.
            Case Else
                _CurrentTextBox_Scrubbed.BackColor = _clrTextBoxHighlightColor

        End Select

        ' Empty or non-numeric text starts from zero. Otherwise the text is read by
        ' ToSingle_Fixed_Decimal, like the Get_ methods, so a comma or period decimal both work.
        If Not IsNumeric(_CurrentTextBox_Scrubbed.Text) Then Return 0
        Return ToSingle_Fixed_Decimal(_CurrentTextBox_Scrubbed.Text)

    End Function

    ''' <summary>
    ''' Sets the scrub target without any highlight.
    ''' </summary>
    Private Function SetScrubbed_TextBox_And_Get_Starting_Value_Integer(ByRef pTextBox As TextBox) As Integer

        _CurrentTextBox_Scrubbed = pTextBox

        Return CInt(Val(_CurrentTextBox_Scrubbed.Text))

    End Function


End Class
