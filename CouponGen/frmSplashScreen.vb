''' <summary>
''' Shows a startup splash form whose whole look is drawn in OnPaintBackground: an embedded image is
''' stretched to the form's size and a fixed year is drawn over it. Callers report progress through
''' ISplashScreen, which writes the text into the status label.
''' </summary>
Public Class frmSplashScreen

    Implements ISplashScreen

    Dim imgSplash As Image = New Bitmap(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream("CouponGen.CGen_Splash_2016.jpg"))

    Dim _strApplicationVersion As String

    'added 1/25/2023
    Dim _initializationMessage As String

    Public Sub New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Alpha 1 keeps the label background almost fully transparent, so the splash image shows
        ' through behind the status text.
        lblStatusInfo.BackColor = Color.FromArgb(1, 0, 0, 0)
        lblStatusInfo.Font = New Font("Arial", 8, FontStyle.Regular)

        'Add any initialization after the InitializeComponent() call. 
        Dim _strMinorVersion As String = ""

        ' Pads the minor version to two digits, so version 1.5 becomes "Version 1.05" and version
        ' 1.12 becomes "Version 1.12".
        If My.Application.Info.Version.Minor < 10 Then
            _strMinorVersion = "0" & My.Application.Info.Version.Minor.ToString
        Else
            _strMinorVersion = My.Application.Info.Version.Minor.ToString
        End If

        _strApplicationVersion = "Version " & My.Application.Info.Version.Major & "." & _strMinorVersion

    End Sub

    Protected Overrides Sub OnPaintBackground(ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim g As Graphics = e.Graphics

        g.DrawImage(imgSplash, New Rectangle(0, 0, Me.Width, Me.Height))
        ' Alpha 128 draws the year about half transparent, and Using disposes the font and brush
        ' after every repaint.
        Using yearFont As New Font("Arial", 24, FontStyle.Bold), yearBrush As New SolidBrush(Color.FromArgb(128, 33, 47, 100))
            g.DrawString("2024", yearFont, yearBrush, 630, 152)
        End Using
    End Sub


    ''' <summary>
    ''' The base call is skipped, so Paint event handlers never run.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

    End Sub

    Protected Overrides Sub OnShown(ByVal e As System.EventArgs)

    End Sub

    Private Sub ISplashScreen_SetStatusInfo(ByVal NewStatusInfo As String) Implements ISplashScreen.SetStatusInfo

        _initializationMessage = NewStatusInfo
        lblStatusInfo.Text = _initializationMessage


    End Sub
End Class
