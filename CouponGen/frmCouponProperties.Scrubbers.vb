Option Explicit On

Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

#Region "General Plugin Scrubber and Update Functions"

    ''' <summary>
    ''' Clamps a dimension whose limits are given in inches and returns True whenever it wrote to
    ''' the box. A WinForms TextBox raises TextChanged each time Text is set to a different string,
    ''' so every write here can re-enter whatever listens to this box. The branches that return
    ''' False are the ones that write nothing.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_Generic_(ByVal psngNewValue As Single, ByVal psngMinValueInInches As Single, ByVal psngMaxValueInInches As Single) As Boolean

        ' NOTES:
        '
        ' This version scrubs plugins where there are MIN and MAX values in INCHES

        ' Set the minimum and maximum allowed values in the current units
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinValueInInches)
        ' Both limits arrive in inches and are converted once per call. Every comparison below,
        ' and every value written to the box, is therefore in the user's current units.
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaxValueInInches)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text
        ' The box text was converted to Single just above by VB's implicit string conversion, so
        ' an empty or non-numeric box throws InvalidCastException before any limit is tested.
        ' Below the minimum, the box is forced to the minimum unless it already shows exactly that
        ' value. That exact match is the only way this branch returns False. Example in current
        ' units, with limits 5 and 100: new value 2 with "2" shown gives "5" and True; new value 2
        ' with "5" shown gives no write and False.
        If psngNewValue < sngMinimumValueOnForm Then
            If sngNewValueOnForm > sngMinimumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf sngNewValueOnForm < sngMinimumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            End If
        ElseIf psngNewValue > sngMaximumValueOnForm Then
            ' The test is exact Single equality on the parsed text, so "100" and "100.0" both
            ' count as already at a maximum of 100, and the write is skipped.
            If sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
            Else
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            End If
        ElseIf sngNewValueOnForm <> psngNewValue OrElse sngNewValueOnForm = psngNewValue Then
            ' Every value inside the limits is written back as psngNewValue.ToString and reported
            ' as True, even when the text already matches it.
            _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
            TextboxNeedsToBeReset = True
        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Integer limits are used exactly as given, with no unit conversion, because the quantity
    ''' reads the same in every unit system. The box text is converted to Integer, and an empty or
    ''' non-numeric box throws InvalidCastException. Returns True whenever the box was written.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_Generic_Integer_Unitless(ByVal pintNewValue As Integer,
                                                                                  ByVal pintMinimumValue As Integer,
                                                                                  ByVal pintMaximumValue As Integer) As Boolean

        ' 
        ' NOTES:
        '
        ' This version scrubs plugins where there are MIN and MAX values are Integers and Unitless. 
        ' The values will display the same in mils, inches, mm, or any units.

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim intValueOnForm As Integer = _CurrentTextBox_Scrubbed.Text
        ' Below the minimum, the box is forced to the minimum unless it already shows it. Example
        ' with limits 1 and 10: new value 0 with "3" shown gives "1" and True; new value 0 with
        ' "1" shown gives no write and False.
        If pintNewValue < pintMinimumValue AndAlso intValueOnForm > pintMinimumValue Then
            _CurrentTextBox_Scrubbed.Text = pintMinimumValue.ToString
            TextboxNeedsToBeReset = True
        ElseIf pintNewValue < pintMinimumValue AndAlso intValueOnForm < pintMinimumValue Then
            _CurrentTextBox_Scrubbed.Text = pintMinimumValue.ToString
            TextboxNeedsToBeReset = True
        ElseIf pintNewValue < pintMinimumValue AndAlso intValueOnForm = pintMinimumValue Then
            TextboxNeedsToBeReset = False
        ElseIf pintNewValue > pintMaximumValue AndAlso intValueOnForm < pintMaximumValue Then
            _CurrentTextBox_Scrubbed.Text = pintMaximumValue.ToString
            TextboxNeedsToBeReset = True
        ElseIf pintNewValue > pintMaximumValue AndAlso intValueOnForm > pintMaximumValue Then
            _CurrentTextBox_Scrubbed.Text = pintMaximumValue.ToString
            TextboxNeedsToBeReset = True
        ElseIf pintNewValue > pintMaximumValue AndAlso intValueOnForm = pintMaximumValue Then
            TextboxNeedsToBeReset = False
        Else
            ' A value inside the limits is always written back and reported as True.
            _CurrentTextBox_Scrubbed.Text = pintNewValue.ToString
            TextboxNeedsToBeReset = True
        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Unitless limits are used as given, with no call to the unit converter. The branch order
    ''' matches the Integer version: below minimum, above maximum, then write-back.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_Generic_Float_Unitless(ByVal psngNewValue As Single,
                                                                                 ByVal psngMinimumValue As Single,
                                                                                 ByVal psngMaximumValue As Single) As Boolean

        ' 
        ' NOTES:
        '
        ' This version scrubs plugins where there are MIN and MAX values and the values are Unitless. 
        ' The values will display the same in mils, inches, mm, or any units.

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngValueOnForm As Single = _CurrentTextBox_Scrubbed.Text
        If psngNewValue < psngMinimumValue AndAlso sngValueOnForm > psngMinimumValue Then
            _CurrentTextBox_Scrubbed.Text = psngMinimumValue.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewValue < psngMinimumValue AndAlso sngValueOnForm < psngMinimumValue Then
            _CurrentTextBox_Scrubbed.Text = psngMinimumValue.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewValue < psngMinimumValue AndAlso sngValueOnForm = psngMinimumValue Then
            TextboxNeedsToBeReset = False
        ElseIf psngNewValue > psngMaximumValue AndAlso sngValueOnForm < psngMaximumValue Then
            _CurrentTextBox_Scrubbed.Text = psngMaximumValue.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewValue > psngMaximumValue AndAlso sngValueOnForm > psngMaximumValue Then
            _CurrentTextBox_Scrubbed.Text = psngMaximumValue.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewValue > psngMaximumValue AndAlso sngValueOnForm = psngMaximumValue Then
            TextboxNeedsToBeReset = False
        Else
            ' A value inside the limits is always written back and reported as True.
            _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
            TextboxNeedsToBeReset = True
        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Clamps the Style 1 coupon width, but only while chk_Style1_CouponAutoWidth is unchecked.
    ''' When it is checked, the box is left as typed and False is returned. The box text is
    ''' converted to Single before the checkbox test, so an empty or non-numeric box throws
    ''' InvalidCastException even in AutoWidth mode.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponWidth_Style1_(ByVal psngNewValue As Single,
                                                                             ByVal psngMinimumValue_Inch As Single,
                                                                             ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' This function checks for Autowidth mode
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '

        ' Set the minimum and maximum allowed values of the current quantity of interest.
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text

        ' Only scrub if the User can edit the form
        If chk_Style1_CouponAutoWidth.Checked = False Then

            ' Get smallest coupon width possible for AutoWidth mode
            Dim sngMinimumValue_AutoWidth As Single = _CEngineRef.StyleEngine_01.Get_AutoWidth_Size()

            ' The auto-width size from the style engine is tested before the inch-based minimum,
            ' so it acts as the floor whenever it is the larger of the two. It is compared with,
            ' and written to, the box with no unit conversion. Example: auto-width size 0.8 and
            ' minimum 0.5. A new value of 0.6 writes "0.8" and returns True. A new value of 0.6
            ' while "0.8" is already shown writes nothing and returns False.
            If psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm > sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm < sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm = sngMinimumValue_AutoWidth Then
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso (sngNewValueOnForm < sngMinimumValueOnForm OrElse sngNewValueOnForm > sngMinimumValueOnForm) Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso sngNewValueOnForm = sngMinimumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm < sngMaximumValueOnForm Then
                ' Above the maximum the box is forced to the maximum unless it already shows it,
                ' which is the only case here that returns False.
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm > sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            Else
                ' A width inside all limits is always written back and reported as True.
                _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
                TextboxNeedsToBeReset = True
            End If

        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Same rules as the Style 1 width scrubber, gated by chk_Style2_3_CouponAutoWidth and floored
    ''' by the auto-width size of StyleEngine_02_03. The text is parsed before the gate, so bad text
    ''' throws in either mode.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponWidth_Style2_3_(ByVal psngNewValue As Single,
                                                                               ByVal psngMinimumValue_Inch As Single,
                                                                               ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' This function checks for Autowidth mode
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '

        ' Set the minimum and maximum allowed values of the current quantity of interest.
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text

        ' Only scrub if the User can edit the form
        If chk_Style2_3_CouponAutoWidth.Checked = False Then

            ' Get smallest coupon width possible for AutoWidth mode
            Dim sngMinimumValue_AutoWidth As Single = _CEngineRef.StyleEngine_02_03.Get_AutoWidth_Size()

            ' The auto-width floor is tested first and wins over the inch-based minimum whenever
            ' it is larger. It is used with no unit conversion.
            If psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm > sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm < sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm = sngMinimumValue_AutoWidth Then
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso (sngNewValueOnForm < sngMinimumValueOnForm OrElse sngNewValueOnForm > sngMinimumValueOnForm) Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso sngNewValueOnForm = sngMinimumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm < sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm > sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            Else
                _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
                TextboxNeedsToBeReset = True
            End If

        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Same rules as the Style 1 width scrubber, gated by chk_Style4_CouponAutoWidth and floored by
    ''' the auto-width size of StyleEngine_04.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponWidth_Style4_(ByVal psngNewValue As Single,
                                                                             ByVal psngMinimumValue_Inch As Single,
                                                                             ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' This function checks for Autowidth mode
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '

        ' Set the minimum and maximum allowed values of the current quantity of interest.
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text

        ' Only scrub if the User can edit the form
        If chk_Style4_CouponAutoWidth.Checked = False Then

            ' Get smallest coupon width possible for AutoWidth mode
            Dim sngMinimumValue_AutoWidth As Single = _CEngineRef.StyleEngine_04.Get_AutoWidth_Size()

            ' The auto-width floor is tested first and wins whenever it is larger than the
            ' converted minimum.
            If psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm > sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm < sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm = sngMinimumValue_AutoWidth Then
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso (sngNewValueOnForm < sngMinimumValueOnForm OrElse sngNewValueOnForm > sngMinimumValueOnForm) Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso sngNewValueOnForm = sngMinimumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm < sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm > sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            Else
                _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
                TextboxNeedsToBeReset = True
            End If

        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Same rules as the Style 1 width scrubber, gated by chk_Style_SMA1_CouponAutoWidth and
    ''' floored by the auto-width size of StyleEngine_SMA_01.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponWidth_Style_SMA1_(ByVal psngNewValue As Single,
                                                                             ByVal psngMinimumValue_Inch As Single,
                                                                             ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' This function checks for Autowidth mode
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '

        ' Set the minimum and maximum allowed values of the current quantity of interest.
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text

        ' Only scrub if the User can edit the form
        If chk_Style_SMA1_CouponAutoWidth.Checked = False Then

            ' Get smallest coupon width possible for AutoWidth mode
            Dim sngMinimumValue_AutoWidth As Single = _CEngineRef.StyleEngine_SMA_01.Get_AutoWidth_Size()

            ' The auto-width floor is tested first and wins whenever it is larger than the
            ' converted minimum.
            If psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm > sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm < sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm = sngMinimumValue_AutoWidth Then
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso (sngNewValueOnForm < sngMinimumValueOnForm OrElse sngNewValueOnForm > sngMinimumValueOnForm) Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso sngNewValueOnForm = sngMinimumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm < sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm > sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            Else
                _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
                TextboxNeedsToBeReset = True
            End If

        End If

        Return TextboxNeedsToBeReset

    End Function
    ''' <summary>
    ''' Same rules as the Style 1 width scrubber, gated by chk_Style_SMA2_CouponAutoWidth and
    ''' floored by the auto-width size of StyleEngine_SMA_02.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponWidth_Style_SMA2_(ByVal psngNewValue As Single,
                                                                         ByVal psngMinimumValue_Inch As Single,
                                                                         ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' This function checks for Autowidth mode
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '

        ' Set the minimum and maximum allowed values of the current quantity of interest.
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text

        ' Only scrub if the User can edit the form
        If chk_Style_SMA2_CouponAutoWidth.Checked = False Then

            ' Get smallest coupon width possible for AutoWidth mode
            Dim sngMinimumValue_AutoWidth As Single = _CEngineRef.StyleEngine_SMA_02.Get_AutoWidth_Size()

            ' The auto-width floor is tested first and wins whenever it is larger than the
            ' converted minimum.
            If psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm > sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm < sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm = sngMinimumValue_AutoWidth Then
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso (sngNewValueOnForm < sngMinimumValueOnForm OrElse sngNewValueOnForm > sngMinimumValueOnForm) Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso sngNewValueOnForm = sngMinimumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm < sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm > sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            Else
                _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
                TextboxNeedsToBeReset = True
            End If

        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Same rules as the Style 1 width scrubber, gated by chk_Style_RIE_CouponAutoWidth and floored
    ''' by the auto-width size of StyleEngine_RIE.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponWidth_Style_RIE_(ByVal psngNewValue As Single,
                                                                             ByVal psngMinimumValue_Inch As Single,
                                                                             ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' This function checks for Autowidth mode
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '

        ' Set the minimum and maximum allowed values of the current quantity of interest.
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text

        ' Only scrub if the User can edit the form
        If chk_Style_RIE_CouponAutoWidth.Checked = False Then

            ' Get smallest coupon width possible for AutoWidth mode
            Dim sngMinimumValue_AutoWidth As Single = _CEngineRef.StyleEngine_RIE.Get_AutoWidth_Size()

            ' The auto-width floor is tested first and wins whenever it is larger than the
            ' converted minimum.
            If psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm > sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm < sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm = sngMinimumValue_AutoWidth Then
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso (sngNewValueOnForm < sngMinimumValueOnForm OrElse sngNewValueOnForm > sngMinimumValueOnForm) Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso sngNewValueOnForm = sngMinimumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm < sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm > sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            Else
                _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
                TextboxNeedsToBeReset = True
            End If

        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Same rules as the Style 1 width scrubber, gated by
    ''' chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth. The floor depends on the
    ''' engine's inline mode.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_GGB_SET2DIL_REV3(ByVal psngNewValue As Single,
                                                                             ByVal psngMinimumValue_Inch As Single,
                                                                             ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' This function checks for Autowidth mode
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '

        ' Set the minimum and maximum allowed values of the current quantity of interest.
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text

        ' Only scrub if the User can edit the form
        If chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth.Checked = False Then

            ' Get smallest coupon width possible for AutoWidth mode
            Dim sngMinimumValue_AutoWidth As Single
            ' Inline mode picks which of the two style engines supplies the auto-width floor.
            ' Either engine is queried only while AutoWidth is off.
            If _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline = False Then
                sngMinimumValue_AutoWidth = _CEngineRef.StyleEngine_ATLAS_GGB_SET2DIL_SET2SEIL_REV3.Get_AutoWidth_Size()
            ElseIf _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline = True Then
                sngMinimumValue_AutoWidth = _CEngineRef.StyleEngine_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_INLINE.Get_AutoWidth_Size()
            End If

            ' The floor chosen above is tested before the converted minimum and wins whenever it
            ' is larger.
            If psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm > sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm < sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm = sngMinimumValue_AutoWidth Then
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso (sngNewValueOnForm < sngMinimumValueOnForm OrElse sngNewValueOnForm > sngMinimumValueOnForm) Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso sngNewValueOnForm = sngMinimumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm < sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm > sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            Else
                _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
                TextboxNeedsToBeReset = True
            End If

        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Same rules as the Style 1 width scrubber, gated by chk_Style_ATLAS_SPP_Coupon_AutoWidth.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_SPP(ByVal psngNewValue As Single,
                                                                                 ByVal psngMinimumValue_Inch As Single,
                                                                                 ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' This function checks for Autowidth mode
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '

        ' Set the minimum and maximum allowed values of the current quantity of interest.
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text

        ' Only scrub if the User can edit the form
        If chk_Style_ATLAS_SPP_Coupon_AutoWidth.Checked = False Then

            ' Get smallest coupon width possible for AutoWidth mode
            Dim sngMinimumValue_AutoWidth As Single
            If _CEngineRef.STYLE_ATLAS_SPP_Mode_Inline = False Then
                ' With inline mode off, the floor comes from the auto-width size of
                ' StyleEngine_ATLAS_SPP.
                sngMinimumValue_AutoWidth = _CEngineRef.StyleEngine_ATLAS_SPP.Get_AutoWidth_Size()
            ElseIf _CEngineRef.STYLE_ATLAS_SPP_Mode_Inline = True Then
                MsgBox("to be implemented - frmCouponProperties.ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_SPP()")
            End If

            If psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm > sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm < sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm = sngMinimumValue_AutoWidth Then
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso (sngNewValueOnForm < sngMinimumValueOnForm OrElse sngNewValueOnForm > sngMinimumValueOnForm) Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso sngNewValueOnForm = sngMinimumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm < sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm > sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            Else
                _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
                TextboxNeedsToBeReset = True
            End If

        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Same rules as the Style 1 width scrubber, gated by chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth
    ''' and floored by the auto-width size of StyleEngine_ATLAS_DELTA_L3.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_DELTA_L3(ByVal psngNewValue As Single,
                                                                             ByVal psngMinimumValue_Inch As Single,
                                                                             ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' This function checks for Autowidth mode
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '

        ' Set the minimum and maximum allowed values of the current quantity of interest.
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text

        ' Only scrub if the User can edit the form
        If chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth.Checked = False Then

            ' Get smallest coupon width possible for AutoWidth mode
            Dim sngMinimumValue_AutoWidth As Single = _CEngineRef.StyleEngine_ATLAS_DELTA_L3.Get_AutoWidth_Size()

            ' The auto-width floor is tested first and wins whenever it is larger than the
            ' converted minimum.
            If psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm > sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm < sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm = sngMinimumValue_AutoWidth Then
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso (sngNewValueOnForm < sngMinimumValueOnForm OrElse sngNewValueOnForm > sngMinimumValueOnForm) Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso sngNewValueOnForm = sngMinimumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm < sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm > sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            Else
                _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
                TextboxNeedsToBeReset = True
            End If

        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Same rules as the Style 1 width scrubber, gated by
    ''' chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth. The floor comes from
    ''' StyleEngine_ATLAS_DELTA_L4_FINAL.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_DELTA_L4(ByVal psngNewValue As Single,
                                                                             ByVal psngMinimumValue_Inch As Single,
                                                                             ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' This function checks for Autowidth mode
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '

        ' Set the minimum and maximum allowed values of the current quantity of interest.
        Dim sngMinimumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximumValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)

        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValueOnForm As Single = _CurrentTextBox_Scrubbed.Text

        ' Only scrub if the User can edit the form
        If chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth.Checked = False Then

            ' Get smallest coupon width possible for AutoWidth mode
            Dim sngMinimumValue_AutoWidth As Single = _CEngineRef.StyleEngine_ATLAS_DELTA_L4_FINAL.Get_AutoWidth_Size()

            ' The auto-width floor is tested first and wins whenever it is larger than the
            ' converted minimum.
            If psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm > sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm < sngMinimumValue_AutoWidth Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValue_AutoWidth.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValue_AutoWidth AndAlso sngNewValueOnForm = sngMinimumValue_AutoWidth Then
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso (sngNewValueOnForm < sngMinimumValueOnForm OrElse sngNewValueOnForm > sngMinimumValueOnForm) Then
                _CurrentTextBox_Scrubbed.Text = sngMinimumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue < sngMinimumValueOnForm AndAlso sngNewValueOnForm = sngMinimumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm < sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm > sngMaximumValueOnForm Then
                _CurrentTextBox_Scrubbed.Text = sngMaximumValueOnForm.ToString
                TextboxNeedsToBeReset = True
            ElseIf psngNewValue > sngMaximumValueOnForm AndAlso sngNewValueOnForm = sngMaximumValueOnForm Then
                ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
                TextboxNeedsToBeReset = False
            Else
                _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
                TextboxNeedsToBeReset = True
            End If

        End If

        Return TextboxNeedsToBeReset

    End Function

    ''' <summary>
    ''' Length has no automatic mode and no checkbox gate, so the limits apply to every style on
    ''' every call. Example in current units, with limits 1 and 20: new value 25 with "25" shown
    ''' gives "20" and True; new value 25 with "20" shown gives no write and False.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(ByVal psngNewValue As Single,
                                                                       ByVal psngMinimumValue_Inch As Single,
                                                                       ByVal psngMaximumValue_Inch As Single) As Boolean
        ' 
        ' NOTES:
        '
        ' Only used for windows that don't automatically scrubb dimensions.
        ' Used on the CouponProperties WinForm.
        ' There is no Auto-Length mode, so the value is always scrubbed.
        '
        ' On entry:
        '      psngNewValue                = The new value in the current units
        '      psngMinimumValue_Inch       = The minimum value that the dimension can go to in Inches
        '      psngMaximumValue_Inch       = The maximum value that the dimension can go to in Inches
        '
        ' On exit:
        '      The function returns True if the value had to be scrubbed, or False otherwise
        '


        ' Set the minimum and maximum allowed values of the coupon length
        Dim sngMinimum_ValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMinimumValue_Inch)
        Dim sngMaximum_ValueOnForm As Single = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(psngMaximumValue_Inch)


        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngNewValue_OnForm As Single = _CurrentTextBox_Scrubbed.Text
        ' The box text was parsed as Single just above, and empty or non-numeric text throws
        ' InvalidCastException before this test.
        If psngNewValue < sngMinimum_ValueOnForm AndAlso sngNewValue_OnForm > sngMinimum_ValueOnForm Then
            _CurrentTextBox_Scrubbed.Text = sngMinimum_ValueOnForm.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewValue < sngMinimum_ValueOnForm AndAlso sngNewValue_OnForm < sngMinimum_ValueOnForm Then
            _CurrentTextBox_Scrubbed.Text = sngMinimum_ValueOnForm.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewValue < sngMinimum_ValueOnForm AndAlso sngNewValue_OnForm = sngMinimum_ValueOnForm Then
            ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
            TextboxNeedsToBeReset = False
        ElseIf psngNewValue > sngMaximum_ValueOnForm AndAlso sngNewValue_OnForm < sngMaximum_ValueOnForm Then
            _CurrentTextBox_Scrubbed.Text = sngMaximum_ValueOnForm.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewValue > sngMaximum_ValueOnForm AndAlso sngNewValue_OnForm > sngMaximum_ValueOnForm Then
            _CurrentTextBox_Scrubbed.Text = sngMaximum_ValueOnForm.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewValue > sngMaximum_ValueOnForm AndAlso sngNewValue_OnForm = sngMaximum_ValueOnForm Then
            ' Don't set the textbox again, and don't allow the form to update or you will have an infinite loop.
            TextboxNeedsToBeReset = False
        Else
            ' A length inside the limits is always written back and reported as True.
            _CurrentTextBox_Scrubbed.Text = psngNewValue.ToString
            TextboxNeedsToBeReset = True
        End If


        Return TextboxNeedsToBeReset


    End Function
    ''' <summary>
    ''' Angle limits are in degrees and are compared with the new angle as given. Angles do not
    ''' change with the length units, so no conversion call is made.
    ''' </summary>
    Private Function ProcessPropertyValueChange_Scrubber_Angle_(ByVal psngNewAngle As Single,
                                                                ByVal psngMinimumValue_Degree As Single,
                                                                ByVal psngMaximumValue_Degree As Single) As Boolean


        ' Default to returning false meaning the Textbox doesn't need to be reset.
        Dim TextboxNeedsToBeReset As Boolean = False

        ' Determine if we need to adjust the property in the Coupon Engine
        Dim sngValueOnForm As Single = _CurrentTextBox_Scrubbed.Text
        ' Below the minimum, the box is forced to the minimum unless it already shows it. Example
        ' with limits 0 and 90: new angle -5 with "-5" shown gives "0" and True; with "0" shown it
        ' gives False.
        If psngNewAngle < psngMinimumValue_Degree AndAlso sngValueOnForm > psngMinimumValue_Degree Then
            _CurrentTextBox_Scrubbed.Text = psngMinimumValue_Degree.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewAngle < psngMinimumValue_Degree AndAlso sngValueOnForm < psngMinimumValue_Degree Then
            _CurrentTextBox_Scrubbed.Text = psngMinimumValue_Degree.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewAngle < psngMinimumValue_Degree AndAlso sngValueOnForm = psngMinimumValue_Degree Then
            TextboxNeedsToBeReset = False
        ElseIf psngNewAngle > psngMaximumValue_Degree AndAlso sngValueOnForm < psngMaximumValue_Degree Then
            _CurrentTextBox_Scrubbed.Text = psngMaximumValue_Degree.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewAngle > psngMaximumValue_Degree AndAlso sngValueOnForm > psngMaximumValue_Degree Then
            _CurrentTextBox_Scrubbed.Text = psngMaximumValue_Degree.ToString
            TextboxNeedsToBeReset = True
        ElseIf psngNewAngle > psngMaximumValue_Degree AndAlso sngValueOnForm = psngMaximumValue_Degree Then
            TextboxNeedsToBeReset = False
        Else
            ' An angle inside the limits is always written back and reported as True.
            _CurrentTextBox_Scrubbed.Text = psngNewAngle.ToString
            TextboxNeedsToBeReset = True
        End If

        Return TextboxNeedsToBeReset

    End Function

#End Region

    ''' <summary>
    ''' Form values are saved into the engine first so that ReGenerate builds from them. The redraw
    ''' follows regeneration so it paints the new geometry. The form is reloaded last so the boxes
    ''' show what the engine holds afterwards, not what was typed. Swapping any two of these steps
    ''' shows stale values either on screen or in the boxes.
    ''' </summary>
    Public Sub Save_FormData_And_Update(ByVal peUpdateMode As eUPDATE_MODE)
        ' Must run first. ReGenerate works from engine members, not from the boxes.
        Save_FormData_To_CouponEngine_Members(peUpdateMode)
        _frmMainRef.ReGenerate()
        _frmMainRef.InvalidateGraphics()
        ' Reloading after regeneration means the boxes show the values the engine kept, which may
        ' differ from what was typed.
        Load_CouponEngine_Members_To_Form(peUpdateMode)
    End Sub

    ''' <summary>
    ''' Nothing is saved from the form here. Values typed but not yet saved into the engine are
    ''' overwritten by the reload, which always uses eUPDATE_MODE.FULL whatever mode the caller is
    ''' in.
    ''' </summary>
    Private Sub UpdateOnly()
        _frmMainRef.ReGenerate()
        _frmMainRef.InvalidateGraphics()
        Load_CouponEngine_Members_To_Form(eUPDATE_MODE.FULL)
    End Sub

End Class
