''' <summary>
''' Stack grid menu items joined to the dialogs that do their work.
''' </summary>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Stack grid"

    ''' <summary>
    ''' Opens the add-structure dialog with the structure the field solver copied to the clipboard
    ''' already selected and filled in; the grid and the coupon follow the structures added.
    ''' </summary>
    Private Sub ContextMenuStrip_Stack_AddImpedanceStructure_FromSi_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_AddImpedanceStructure_FromSi.Click
        Dim intStructuresCount As Integer = _impedanceStructures.StructuresUsedList.Count
        Dim frmStructures As New frmImpedanceProperties(_CEngineRef, _impedanceStructures, _CITS_DefaultGlobalSettings, _intCurrentSelectedStackLayer)
        frmStructures.StartPosition = FormStartPosition.CenterParent
        ' Once shown: the grid's first selection on showing would reload the fields.
        AddHandler frmStructures.Shown, Sub(s, ev) frmStructures.Import_Structure_From_Si_Clipboard()
        frmStructures.ShowDialog()
        If _impedanceStructures.StructuresUsedList.Count <> intStructuresCount Then
            StructuresGrid_ApplyUpdateChanges(0)
        End If
    End Sub

#End Region

End Class
