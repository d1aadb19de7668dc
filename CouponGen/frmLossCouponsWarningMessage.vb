' Shows a four-part coupon-loss warning with localized text and a checkbox that stops it from
' appearing again. The choice is saved when the form closes, not when OK is clicked, so closing by
' any route stores it. Callers can hide the checkbox before showing the form.
Option Explicit On

Imports ApplicationSettings
Public Class frmLossCouponsWarningMessage

    Private _myResources As System.Reflection.Assembly
    Private _locStringResource As System.Resources.ResourceManager

    Sub New()

        Me._myResources = System.Reflection.Assembly.Load("LocalizationResource")
        Me._locStringResource = New System.Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Hiding the checkbox does not skip the save on closing; its current checked state is still
    ''' written.
    ''' </summary>
    Public Sub hideCHeckbox()
        CheckBox_DoNotShowAgain.Visible = False
    End Sub

    Private Sub frmLossCouponsWarningMessage_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblMessage1.BorderStyle = BorderStyle.None
        lblMessage2.BorderStyle = BorderStyle.None
        lblMessage3.BorderStyle = BorderStyle.None
        lblMessage4.BorderStyle = BorderStyle.None

        lblMessage1.Text = _locStringResource.GetString("STR_LOSS_COUPONS_WARNING_PART1")
        lblMessage2.Text = _locStringResource.GetString("STR_LOSS_COUPONS_WARNING_PART2")
        lblMessage3.Text = _locStringResource.GetString("STR_LOSS_COUPONS_WARNING_PART3")
        lblMessage4.Text = _locStringResource.GetString("STR_LOSS_COUPONS_WARNING_PART4")


    End Sub

    Private Sub frmLossCouponsWarningMessage_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim regMy_Settings As New ApplicationSettings.CApplicationSettings

        ' Checked means do not show again, so the stored display flag is the opposite of the
        ' checkbox: checked writes False, unchecked writes True. Every close overwrites any
        ' earlier choice.
        If CheckBox_DoNotShowAgain.Checked = True Then
            Call regMy_Settings.SetAppSettingValue("Display_Loss_Coupons_Message", False.ToString)
        Else
            Call regMy_Settings.SetAppSettingValue("Display_Loss_Coupons_Message", True.ToString)
        End If

    End Sub

    Private Sub btnOkay_Click(sender As Object, e As EventArgs) Handles btnOkay.Click
        Me.Close()

    End Sub

End Class
