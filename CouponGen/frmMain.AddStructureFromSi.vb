''' <summary>
''' Stack grid menu items joined to the dialogs that do their work.
''' </summary>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Stack grid"

    Private Sub ContextMenuStrip_Stack_AddImpedanceStructure_FromSi_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_AddImpedanceStructure_FromSi.Click
        Display_Impedance_Structures_Selection_Form(a_blnFromSiClipboard:=True)
    End Sub

#End Region

End Class
