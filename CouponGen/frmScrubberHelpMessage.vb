Imports System.Resources
Imports System.Reflection
Imports CouponEngine

Public Class frmScrubberHelpMessage

#Region "Member Variables"
    Private _couponEngine As CCouponEngine

#End Region

    Public Sub New(ByRef a_CouponEngine As CCouponEngine)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Assign The Coupon Component's Reference That The New Form Has Received In Its Form New Method
        _couponEngine = a_CouponEngine

    End Sub

    ''' <summary>
    ''' Runs on every way of closing, so the setting is rewritten each time; unticking the box turns
    ''' the message back on. Stored as "True" or "False".
    ''' </summary>
    Private Sub dlgScrubberHelpMessage_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim objAPP_SET As New ApplicationSettings.CApplicationSettings

        If Me.CheckBox_DoNotShowAgain.Checked = True Then

            ' Don't display the scrubber help message again
            objAPP_SET.SetAppSettingValue("Display_Scrubber_Help_Msg_On_Property_Form_Load", False.ToString)

        Else

            ' Display the scrubber help message
            objAPP_SET.SetAppSettingValue("Display_Scrubber_Help_Msg_On_Property_Form_Load", True.ToString)

        End If

    End Sub

    Private Sub frmScrubberHelpMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The manifest name must match exactly; an unknown name gives Nothing and the Bitmap
        ' constructor throws.
        Me.PictureBox1.Image = New Bitmap(Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.scrubber_animated_help3.gif"))

    End Sub

    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click

        Me.Close()

    End Sub
End Class
