''' <summary>
''' Help > About: the program's name, version and copyright, and the licensee read from the licence
''' through the CPSecSecurity object the main form holds.
''' </summary>
Public Class frmAboutBox

    Private _CPSecRef As CPSecSecurity

    Public Sub New(ByVal a_CPSec As CPSecSecurity)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _CPSecRef = a_CPSec

    End Sub

    Private Sub frmAboutBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "About " & My.Application.Info.Title
        lblProductName.Text = My.Application.Info.ProductName
        lblVersion.Text = "Version " & My.Application.Info.Version.ToString
        lblCopyright.Text = My.Application.Info.Copyright
        ' Empty when no licence has been claimed.
        lblLicensee.Text = "Licensed to: " & _CPSecRef.FLXGetFlexLicenceeName(FLX_CG_UI_FEATURE)
    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

End Class
