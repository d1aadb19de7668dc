''' <summary>
''' Shows the licence end date: the caller sets LicenceEndDate, its text goes straight into a text
''' box, and Close dismisses the form.
''' </summary>
Public Class frmLicenceInformation

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub

    '*******************************************************************************
    'Purpose:   To Set The Licence end date
    '*******************************************************************************
    Public WriteOnly Property LicenceEndDate() As String

        Set(ByVal Value As String)

            Me.txtLicenceEndDate.Text = Value

        End Set

    End Property

End Class
