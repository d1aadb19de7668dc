' An information dialog that closes from its Close button or from Escape pressed anywhere on the
' form.
Imports System.Windows.Forms

Public Class frmStructurePatternInfo

    Private Sub frmStructurePatternInfo_KeyUp(sender As Object, e As KeyEventArgs) Handles Me.KeyUp

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If

    End Sub

    Private Sub frmStructurePatternInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Without this, KeyUp would go to whichever child control has focus, and Escape would not
        ' close the form.
        Me.KeyPreview = True

    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click

        Me.Close()

    End Sub
End Class
