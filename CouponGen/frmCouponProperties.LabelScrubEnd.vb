' Ends a label scrub drag: leaving the label cancels the scrub state, while releasing the mouse
' commits the scrubbed value, saves the configuration and resets the scrub limits and flags for
' the next drag.
Option Strict On

Imports System.Windows.Forms

Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

#Region " Scrub Mode Variables "
#End Region

#Region " Scrub Mode "
    Private Sub lblScrub_MouseLeave(sender As Object, e As System.EventArgs)
        ' Only the scrub hand cursor is reset, so any other cursor set on the form is kept.
        If Me.Cursor Is Cursor_ScrubberHand Then Me.Cursor = System.Windows.Forms.Cursors.Default
        _Mouse_Scrub_StartValX = 0 : _sngPropertyStartValue = 0.0F : _intPropertyStartValue = 0 : _blnIsScrubbing = False
    End Sub

    Private Sub lblScrub_MouseUp(sender As Object, e As System.Windows.Forms.MouseEventArgs)
        If (_CurrentTextBox_Scrubbed IsNot Nothing) Then _CurrentTextBox_Scrubbed.BackColor = System.Drawing.SystemColors.Window
        ' The form data is applied and pending UI messages are processed before the config file in
        ' the startup folder is written.
        Save_FormData_And_Update(eUPDATE_MODE.LITE)
        System.Windows.Forms.Application.DoEvents()
        SaveConfig(System.Windows.Forms.Application.StartupPath & "\defaultconfig.ccg")
        _Mouse_Scrub_StartValX = 0 : _sngPrevious_MouseX_Value = 0.0F
        _sngProperty_MIN_INCH = 0.0F : _sngProperty_MAX_INCH = 0.0F : _sngProperty_MIN_DEGREE = 0.0F
        _sngProperty_MAX_DEGREE = 0.0F
        _intProperty_MIN_UNITLESS = 0 : _intProperty_MAX_UNITLESS = 0
        ' Fine increment is restored as the default for the next scrub.
        _blnFineIncrement = True : _blnIsAngle = False : _blnIsScrubbing = False
    End Sub

#End Region

End Class
