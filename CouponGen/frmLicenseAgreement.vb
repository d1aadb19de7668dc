' Loads license text from an embedded resource into a text box when the form opens; the close
' button only closes the form.
Option Explicit On

Public Class frmLicenseAgreement

    Private _strLicenseInfo As String

    Dim _legalstream As System.IO.Stream = System.Reflection.Assembly.GetExecutingAssembly().GetManifestResourceStream("CouponGen.Legal.txt")


    Private Sub dlgLicenseAgreement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadLicenseAgreement()
    End Sub

    Private Sub LoadLicenseAgreement()

        Dim strmReader As New System.IO.StreamReader(_legalstream)
        Dim strLicense As String
        strLicense = strmReader.ReadToEnd
        Me.TextBox1.Text = strLicense
        ' Places the caret at the start with no selection, so the text does not appear highlighted
        ' after loading.
        Me.TextBox1.Select(0, 0)
        Me.TextBox1.SelectionLength = 0

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub


End Class
