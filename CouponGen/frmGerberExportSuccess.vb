''' <summary>
''' Told after an export that the files are written; its Yes button (DialogResult Yes) asks the
''' caller to open the export folder, No just closes.
''' </summary>
Public Class frmGerberExportSuccess

    Private Sub frmGerberExportSuccess_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = My.Application.Info.ProductName
    End Sub

End Class
