Public Class frmFadeMsgBox
    ' Constructor to set the message text and fade parameters
    Public Sub New(strMessage As String, Optional fadeDuration As Integer = 1800)
        InitializeComponent()

        InitializeForm(strMessage, fadeDuration)

    End Sub

    ' Initialize form elements
    Private Sub InitializeForm(strMessage As String, fadeDuration As Integer)

        ' Set the form's background color
        Me.BackColor = Color.FromArgb(255, 240, 158)
        ' Set the label's background color as transparent
        Label1.BackColor = Color.Transparent

        ' Configure the label
        Label1.TextAlign = ContentAlignment.MiddleCenter
        Label1.Text = strMessage

        ' Configure fade effect properties
        Me.TotalFadeDuration = fadeDuration
        Me.Opacity = 1 ' Start with full opacity
        Me.Timer1.Interval = TimerInterval ' 10 ms interval for smooth fade
        ElapsedTime = 0
    End Sub


    Private Sub frmFadeMsgBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Start the fade timer when the form is loaded
        Timer1.Start()
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        ' Update elapsed time
        ElapsedTime += TimerInterval

        ' Calculate the new opacity
        Dim elapsed As Double = ElapsedTime / TotalFadeDuration
        ' For example, with 1800 ms at 900 ms opacity is 0.75. Past the duration the value goes
        ' negative, which Opacity clamps to 0, so the check below closes the form.
        Me.Opacity = 1 - Math.Pow(elapsed, 2) ' Quadratic easing

        ' Check if the fade duration is complete
        If Me.Opacity <= 0 Then
            ' Close the form
            CloseForm()
        End If
    End Sub

    ' Close the form when clicked
    Private Sub frmFadeMsgBox_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        CloseForm()
    End Sub

    ' Close the form when a key is pressed
    Private Sub frmFadeMsgBox_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        CloseForm()
    End Sub

    Private Sub CloseForm()
        ' Stop the fade timer
        Timer1.Stop()
        ' Close the form
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicks on the label do not raise the form's MouseClick, so the label needs its own handler.
    ''' </summary>
    Private Sub Label1_Click(sender As Object, e As EventArgs) Handles Label1.Click
        Timer1.Stop()
        CloseForm()

    End Sub

    ''' <summary>
    ''' The elapsed time counts ticks times 10 ms, not clock time, so the real fade can run longer.
    ''' </summary>
    Private Const TimerInterval As Integer = 10

    Private TotalFadeDuration As Integer
    Private ElapsedTime As Integer

End Class
