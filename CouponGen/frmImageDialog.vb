' Shows one or two explanatory pictures embedded in the executing assembly, each with a caption
' read from the MainFormStrings table in the LocalizationResource assembly. The caller picks a
' view by calling one Display method. Each one first disposes whatever images are showing, then
' loads fresh bitmaps and captions and sets the form width for one picture or two. The picture
' boxes own their bitmaps until ClearImages releases them, either on the next Display call or when
' the form is disposed.
Imports System.Drawing.Bitmap
Imports System.Resources
Imports System.Reflection

Public Class frmImageDialog
    Private _myResources As Assembly
    Private _locStringResource As ResourceManager
    Sub New(image_path As String)

        _myResources = Assembly.Load("LocalizationResource")
        _locStringResource = New ResourceManager("LocalizationResource.MainFormStrings", _myResources)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.StartPosition = FormStartPosition.CenterParent

    End Sub

    Public Sub DisplayProbeExit_And_LeadIn_Trace()
        ClearImages()
        PictureBox1.Image = LoadResourceImage("CouponGen.loss_param_probe_exit_trace.png")
        PictureBox2.Image = LoadResourceImage("CouponGen.loss_param_lead_in_trace.png")
        Label1.Text = _locStringResource.GetString("STR_LOSS_PARAM_PROBE_EXIT_TRACE_WIDTH")
        Label2.Text = _locStringResource.GetString("STR_LOSS_PARAM_LEADIN_TRACE_WIDTH")
        ' 902 pixels is wide enough for both picture boxes side by side. The single-image view
        ' below uses 460 instead.
        Me.Width = 902
    End Sub

    Public Sub DisplayViaSignalPad_And_Antipad_Size()
        ClearImages()
        PictureBox1.Image = LoadResourceImage("CouponGen.loss_param_via_signal_pad.png")
        PictureBox2.Image = LoadResourceImage("CouponGen.loss_param_antipad.png")
        Label1.Text = _locStringResource.GetString("STR_LOSS_PARAM_VIA_SIGNAL_PAD_SIZE")
        Label2.Text = _locStringResource.GetString("STR_LOSS_PARAM_VIA_SIGNAL_ANTIPAD_SIZE")
        Me.Width = 902
    End Sub
    Public Sub DisplayViaHole_Size_And_Layers()
        ClearImages()
        PictureBox1.Image = LoadResourceImage("CouponGen.loss_param_via_hole.png")
        PictureBox2.Image = LoadResourceImage("CouponGen.via_hanging_stub.png")
        Label1.Text = _locStringResource.GetString("STR_LOSS_PARAM_VIA_HOLE_SIZE")
        Label2.Text = _locStringResource.GetString("STR_LOSS_PARAM_START_END_LAYERS")
        Me.Width = 902
    End Sub
    Public Sub DisplaySET2SEIL_Trace_Separation()
        ClearImages()
        PictureBox1.Image = LoadResourceImage("CouponGen.loss_param_trace_separation.png")
        PictureBox2.Image = Nothing
        Label1.Text = _locStringResource.GetString("STR_LOSS_PARAM_SET2SEIL_TRACE_SEPARATION")
        Label2.Text = ""
        ' Only PictureBox1 is used here, so the form narrows to hide the empty second slot.
        Me.Width = 460
    End Sub

    Private Sub frmImageDialog_Load(sender As Object, e As EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' The name must be the full manifest resource name, namespace prefix included. If it does not
    ''' match, the stream is Nothing and the Bitmap constructor throws. The copy lets the returned
    ''' bitmap outlive the stream and the temporary bitmap, which GDI+ would otherwise need to keep
    ''' open.
    ''' </summary>
    Private Function LoadResourceImage(name As String) As Bitmap
        Using s As IO.Stream = Assembly.GetExecutingAssembly().GetManifestResourceStream(name)
            Using b As New Bitmap(s)
                Return New Bitmap(b)
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Each image is detached from its box before it is disposed, so a repaint never draws a
    ''' disposed image.
    ''' </summary>
    Private Sub ClearImages()
        For Each pb As PictureBox In {PictureBox1, PictureBox2}
            Dim old As System.Drawing.Image = pb.Image
            pb.Image = Nothing
            If old IsNot Nothing Then old.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' This releases the last bitmaps shown, since nothing else disposes them.
    ''' </summary>
    Private Sub frmImageDialog_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ClearImages()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()

    End Sub
End Class
