' Shows a fixed notice about mixed layers, read from the MainFormStrings table in the
' LocalizationResource assembly. Only btnClose is wired to a handler here, and it closes the form.
' The other handlers have no Handles clause in this file.
Imports CouponEngine
Imports System.Drawing.Bitmap
Imports System.Resources
Imports System.Reflection

Public Class frmMixedLayersMessage

    Private _couponEngineRef As CCouponEngine
    Private _myResources As Assembly
    Private _locStringResource As ResourceManager
    Public Sub New()

        ' The string table is loaded before InitializeComponent, but LabelMessage can only be
        ' filled after it, once the label exists.
        _myResources = Assembly.Load("LocalizationResource")
        _locStringResource = New ResourceManager("LocalizationResource.MainFormStrings", _myResources)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        LabelMessage.Text = _locStringResource.GetString("STR_MIXED_LAYERS_INFO")

    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs)

        Me.Close()


    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs)

        Me.Close()


    End Sub

    Private Sub RadioButton_AsSignals_CheckedChanged(sender As Object, e As EventArgs)

    End Sub

    Private Sub frmMixedLayersMessage_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing

    End Sub

    Private Sub lblTitleMessage_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub frmMixedLayersMessage_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Closing here raises FormClosing, whose handler does nothing, so the form always closes.
    ''' </summary>
    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        Me.Close()
    End Sub
End Class
