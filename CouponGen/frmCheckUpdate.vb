' Checks a remote XML version list on a background thread and shows the outcome in a dialog label.
' CheckUpdate_Start starts the marquee and the worker. The worker reads the XML and sends text
' through ReportProgress, which the ProgressChanged handler writes to the label on the UI thread,
' and the completed handler stops the marquee. The Show overload and the FormClosing handler
' maintain a flag that IsOpen exposes to callers.
Option Strict On
Imports System.ComponentModel
Public Class frmCheckUpdate
    ''' <summary>
    ''' Set only by the Show overload below and cleared on closing, so a form displayed any other
    ''' way reports False.
    ''' </summary>
    Private _blnIsOpen As Boolean

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Public Sub CheckUpdate_Start()
        lblMessage1.Text = "Checking for updates....please wait..."
        ProgressBar_Update.MarqueeAnimationSpeed = 50
        ' Must be set before RunWorkerAsync, or every ReportProgress call in CheckUpdate throws.
        BackgroundWorker1.WorkerReportsProgress = True
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        CheckUpdate()
    End Sub

    Private Sub BackgroundWorker1_ProgressChanged(ByVal sender As Object, ByVal e As ProgressChangedEventArgs) Handles BackgroundWorker1.ProgressChanged
        ' UserState is the message string passed as the second argument to ReportProgress in
        ' CheckUpdate.
        lblMessage1.Text = e.UserState.ToString
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ProgressBar_Update.MarqueeAnimationSpeed = 0
        ' CheckUpdate handles WebException itself, so only other exceptions reach this check, for
        ' example a version text that the Version constructor cannot parse.
        If e.Error IsNot Nothing Then
            lblMessage1.Text = "Unable to check for updates."
        End If
    End Sub

    Private Sub CheckUpdate()
        Dim xmlConfig As System.Xml.XmlTextReader = Nothing
        Try
            xmlConfig = New System.Xml.XmlTextReader("http://www.vendor.example/Speedstack_Coupon_Generator/versions.xml")
            xmlConfig.WhitespaceHandling = Xml.WhitespaceHandling.None
            xmlConfig.DtdProcessing = Xml.DtdProcessing.Ignore
            xmlConfig.XmlResolver = Nothing
            Dim strCurrentVersion As String
            ' Reading ends at the closing COUPON_GENERATOR tag, so elements after it are never
            ' examined.
            While xmlConfig.Read
                Select Case xmlConfig.NodeType
                    Case Xml.XmlNodeType.EndElement
                        Select Case xmlConfig.Name
                            Case "COUPON_GENERATOR"
                                Exit While
                        End Select
                    Case Else
                        Select Case xmlConfig.Name
                            Case "CURRENT_VERSION"
                                xmlConfig.Read()
                                strCurrentVersion = xmlConfig.Value
                                Dim LocalVersion As New Version(My.Application.Info.Version.ToString)
                                Dim CurrentVersion As New Version(strCurrentVersion)  'load Version from web file
                                Select Case (LocalVersion.CompareTo(CurrentVersion))
                                    Case Is < 0
                                        BackgroundWorker1.ReportProgress(0, "A Newer version is available." & vbCrLf & "Contact Northwind for more Information")
                                    Case Is = 0
                                        BackgroundWorker1.ReportProgress(0, "You are running the latest version")
                                    ' A local build newer than the published one gets the same
                                    ' message as an equal one.
                                    Case Is > 0
                                        BackgroundWorker1.ReportProgress(0, "You are running the latest version")
                                End Select
                            Case Else
                        End Select
                End Select
            End While
            xmlConfig.Close()

        Catch ex As System.Net.WebException
            ' A missing file is recognised by the message text containing 404, not by a status
            ' code, and is reported as no update rather than as a connection failure.
            If ex.Message.Contains("404") = True Then
                BackgroundWorker1.ReportProgress(0, "No Update available.")
            Else
                BackgroundWorker1.ReportProgress(0, "Cannot establish a remote connection.")
            End If
        Finally
            ' Runs on every path, including after the Close above and when an exception propagates
            ' to the worker.
            If xmlConfig IsNot Nothing Then xmlConfig.Close()
        End Try
    End Sub

    Public ReadOnly Property IsOpen() As Boolean
        Get
            Return _blnIsOpen
        End Get
    End Property

    Public Overloads Sub Show()
        _blnIsOpen = True
        MyBase.Show()
    End Sub

    Private Sub frmCheckUpdate_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        _blnIsOpen = False
    End Sub

    Private Sub frmCheckUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
