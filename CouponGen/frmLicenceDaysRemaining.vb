''' <summary>
''' Shows how many licence days are left. The caller writes the text through LicenceDaysRemaining,
''' and the Load handler puts the application's product name in the title label. The link label
''' opens the product website in the default browser, and OK closes the form.
''' </summary>
Public Class frmLicenceDaysRemaining

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub frmLicenceDaysRemaining_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' This runs on Load, after New has built the controls, so the title label exists when it
        ' is set.
        Me.LDR_SetupForm()

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        Me.Close()

    End Sub

    Private Sub lblPolarWebsite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    '*******************************************************************************
    'Purpose:   To Set The Licence days remaining
    '*******************************************************************************
    Public WriteOnly Property LicenceDaysRemaining() As String

        Set(ByVal Value As String)

            ' The text is shown as given, with no parsing, and it can be set before Show because
            ' the label already exists.
            Me.lblLicenceDaysRemaining.Text = Value

        End Set

    End Property

    '*******************************************************************************
    'Purpose:   To Set up the form
    '*******************************************************************************
    Private Sub LDR_SetupForm()

        'Set the product name
        Me.lblTitle.Text = My.Application.Info.ProductName

    End Sub

    Private Sub lnkWebsite_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWebsite.LinkClicked

        System.Diagnostics.Process.Start("http://www.eltalio.com")


    End Sub

End Class
