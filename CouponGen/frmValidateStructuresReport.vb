' A report window that shows validation text in a rich text box, copies it to the clipboard and
' opens two explanatory modal dialogs. IsOpen is true from Load until closing starts.
Imports System.Windows.Forms

Public Class frmValidateStructuresReport

    Private _blnIsOpen As Boolean

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblTitle.Text = ""
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Public ReadOnly Property IsOpen As Boolean
        Get
            IsOpen = _blnIsOpen
        End Get
    End Property

    Private Sub btnCopyData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnCopyData.Click
        ' Copies the whole report as Unicode text, replacing the clipboard's contents.
        Clipboard.SetText(rtxtReport.Text, TextDataFormat.UnicodeText)
    End Sub

    Private Sub frmValidateStructuresReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        _blnIsOpen = True
    End Sub

    Private Sub frmValidateStructuresReport_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) _
        Handles MyBase.FormClosing
        ' Set in FormClosing, so IsOpen turns false as soon as closing begins.
        _blnIsOpen = False
    End Sub

    Private Sub btnMoreAboutMixedLayers_Click(sender As Object, e As EventArgs) Handles btnMoreAboutMixedLayers.Click

        With New frmMixedLayersMessage
            .StartPosition = FormStartPosition.CenterParent
            .ShowInTaskbar = True
            .ShowDialog()
            ' A form shown modally is hidden rather than disposed when closed, so it is disposed
            ' here.
            .Dispose()
        End With

    End Sub

    Private Sub btnAboutReferenceLayers_Click(sender As Object, e As EventArgs) Handles btnAboutReferenceLayers.Click

        With New frmReferenceLayersMessage
            .StartPosition = FormStartPosition.CenterParent
            .ShowDialog()
            .Dispose()
        End With

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs)

        ' Moving the caret to the start, then scrolling to it, brings the report's top into view.
        Me.rtxtReport.SelectionStart = 0
        Me.rtxtReport.ScrollToCaret()

    End Sub
End Class
