' Lets the user replace an unrecognised structure name with a name from the master structure
' collection, then writes the choice back to the main form. Call SetStructuresRef and
' SetUnrecognisedStructureName before showing the form, because Load reads both. OK passes the
' selected name through the main form's InStack_CorrectedStructureName property.
Option Explicit On
Option Strict On

Imports ControlledImpedanceStructures

Public Class frmStructureNameBrowser_InStack

    Private _structuresRef As CStructuresMain
    Private _strUnrecognisedStructureName As String
    Private _frm As frmMain


    Friend Sub SetUnrecognisedStructureName(ByVal strName As String)
        _strUnrecognisedStructureName = strName
    End Sub
    Friend Sub SetStructuresRef(ByRef structRef As CStructuresMain)
        _structuresRef = structRef
    End Sub

    Public Sub New(ByRef p_MainForm As frmMain)

        InitializeComponent()

        _frm = p_MainForm
    End Sub

    Private Sub frmStructureNameBrowser_InStack_Load(sender As Object, e As EventArgs) Handles Me.Load

        lblName.Text = _strUnrecognisedStructureName

        ' The list follows the master collection's order, so index n in the list box is the same
        ' as entry n in StructuresMasterColl.
        For n As Integer = 0 To _structuresRef.StructuresMasterColl.Count - 1

            Me.ListBox_StructureName.Items.Add(_structuresRef.StructuresMasterColl(n).Structure_Name)

        Next

        ' Preselecting the first entry means OK always has a SelectedItem to read. This requires
        ' the master collection to hold at least one structure.
        ListBox_StructureName.SelectedIndex = 0


    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click

        _frm.InStack_CorrectedStructureName = ListBox_StructureName.SelectedItem.ToString

        Me.Close()

    End Sub

    ''' <summary>
    ''' Leaves the corrected name empty, so the import drops this constraint.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub


End Class
