Option Explicit On

Imports ApplicationSettings
''' <summary>
''' Customed dialog message with check box to allow don't prompt in the future setting.
''' </summary>

Public Class frmMsgBoxCheck

    Private _strMessage As String = ""
    Private _eMessageType As eMESSAGE_TYPE

    ''' <summary>
    ''' Only this value has a stored setting. For any other type, ticking the checkbox has no
    ''' effect.
    ''' </summary>
    Enum eMESSAGE_TYPE

        STRUCTURES_WILL_BE_DELETED_ON_LAYER_DELETE = 100

    End Enum

    ''' <summary>
    ''' A message of Nothing makes Load throw when it calls ToString.
    ''' </summary>
    Public Sub New(ByVal pstrMessage As String, ByVal peMessageType As eMESSAGE_TYPE)
        InitializeComponent()
        _strMessage = pstrMessage
        _eMessageType = peMessageType
    End Sub

    Private Sub dlgMsgBoxCheck_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblMessage.Text = _strMessage.ToString

    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click

        ' The checkbox is honoured only on OK. Cancel, Esc and the close button ignore it.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK

        'Process checkbox setting.
        If Me.chkDoNot_Ask_Again.Checked = True Then

            Call ProcessMessageType_Apply_DoNotAskAgain_Setting()

        End If

        Me.Close()

    End Sub

    ''' <summary>
    ''' Esc also lands here, because this button is the form's CancelButton.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#Region "Message Type Processing"

    '=====================================================================
    Private Sub ProcessMessageType_Apply_DoNotAskAgain_Setting()
        '=====================================================================

        'Note 1 - as settings are expanded, more message types will be added via an ELSE IF block.
        If _eMessageType = eMESSAGE_TYPE.STRUCTURES_WILL_BE_DELETED_ON_LAYER_DELETE Then

            'Store setting in the application settings.
            Call ApplySetting_DoNotAskAgain_DeletingStructures_On_Layer_Delete()

        End If
    End Sub

    ''' <summary>
    ''' Only turns the warning off. Nothing in this form turns it back on.
    ''' </summary>
    Private Sub ApplySetting_DoNotAskAgain_DeletingStructures_On_Layer_Delete()

        Dim myApplicationSettings As New CApplicationSettings
        myApplicationSettings.SetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete", False.ToString)

    End Sub

#End Region

End Class
