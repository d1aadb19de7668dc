''' <summary>
''' Shown by Licence_Model_Startup and Licence_Authorised when no licence for the program could be
''' claimed, or its MaxVer is below this version.
''' </summary>
Public Class frmNotActivated

    Private Sub frmNotActivated_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.ProductName
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

End Class
