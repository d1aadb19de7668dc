' Dialog that collects a target directory and file name, then asks the coupon engine to write an
' NC drill export there. The load handler fills in the startup folder and a default name, and the
' browse button can replace the folder. On OK, an empty name is refused. Otherwise the export
' runs, a success dialog opens, and on a Yes answer Explorer is opened on the folder.
' SetCouponEngineReference must be called before OK is pressed.
Imports System.Windows.Forms
Imports CouponEngine

Public Class frmNCDrillExport
    Private _couponEngineRef As CCouponEngine
    Private Const strDEFAULT_FILENAME As String = "nc_drill_output"

    ''' <summary>
    ''' The resource assembly is loaded when the form is constructed; its strings are used only for
    ''' the empty-name message.
    ''' </summary>
    Private _myResources As Reflection.Assembly = Reflection.Assembly.Load("LocalizationResource")

    Private _locStringResource As Resources.ResourceManager = _
        New Resources.ResourceManager("LocalizationResource.ExportStrings", _
        _myResources)

    Public Sub SetCouponEngineReference(ByRef cEng As CCouponEngine)
        _couponEngineRef = cEng
    End Sub

    Private Sub btnBrowseDirectory_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowseDirectory.Click
        Dim folderDlg As New FolderBrowserDialog
        folderDlg.ShowNewFolderButton = True
        If folderDlg.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txtDirectoryPath.Text = folderDlg.SelectedPath
        End If
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If (FilenameIsOk()) Then
            Me.Cursor = Cursors.WaitCursor
            'Export NC drill file
            _couponEngineRef.Export_To_NCDrill(txtDirectoryPath.Text & "\" & txtFilename.Text)
            Me.Cursor = Cursors.Default

            Dim frmSuccess As New frmGerberExportSuccess
            frmSuccess.ShowInTaskbar = False
            frmSuccess.ShowDialog()
            If frmSuccess.DialogResult = Windows.Forms.DialogResult.Yes Then
                Dim si As ProcessStartInfo = New ProcessStartInfo("explorer")
                Dim strPathNoFile As String
                ' The trailing backslash makes GetDirectoryName return the folder itself, so
                ' "C:\out" becomes "C:\out\" and then "C:\out", not its parent "C:\".
                strPathNoFile = System.IO.Path.GetDirectoryName(txtDirectoryPath.Text & "\")
                si.Arguments = strPathNoFile
                System.Diagnostics.Process.Start(si)
            End If
            frmSuccess.Dispose()

            ' The form closes with OK even when the success dialog is answered with something
            ' other than Yes.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub frmNCDrillExport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtFilename.Text = strDEFAULT_FILENAME
        txtDirectoryPath.Text = System.Windows.Forms.Application.StartupPath
    End Sub
    ''' <summary>
    ''' Only an empty name is rejected; the directory text is not checked here.
    ''' </summary>
    Private Function FilenameIsOk() As Boolean
        Dim bOk As Boolean
        bOk = True
        If txtFilename.Text.Length = 0 Then
            MsgBox(_locStringResource.GetString("STR_PLEASE_ENTER_FILENAME"))
            bOk = False
        End If

        Return bOk
    End Function
End Class
