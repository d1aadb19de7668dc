Option Explicit On
Option Strict On

Public Class frmZoomTo

    Private _gfxSurfaceRef As CMainGraphicsSurface

#Region "Constructor ************************************************************"
    Public Sub New(ByRef pgfxSurfaceRef As CMainGraphicsSurface)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _gfxSurfaceRef = pgfxSurfaceRef

    End Sub
#End Region


#Region "Command Button Presses ********************************************************"
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles OK_Button.Click
        CommitZoomValue_And_Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Cancel_Button.Click
        Me.Close()
    End Sub
#End Region


#Region "CommitZoomValue_And_Close ******************************************************"
    ''' <summary>
    ''' An empty box closes without changing the zoom. Any other text must parse as a number, or
    ''' the dialog stays open without changing the zoom.
    ''' </summary>
    Private Sub CommitZoomValue_And_Close()

        If txtPercent.Text.Length > 0 Then
            Dim sngPercent As Single
            If Not Single.TryParse(txtPercent.Text, sngPercent) Then Return
            ' The box holds a percentage and ZoomTo takes a factor, so 150 becomes 1.5.
            _gfxSurfaceRef.ZoomTo(sngPercent / 100)
        End If

        Me.Close()

    End Sub

#End Region


#Region "txtPercent_KeyPress ******************************************************************"
    Private Sub txtPercent_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtPercent.KeyPress

        e.Handled = TrapKey(Asc(e.KeyChar))

        If Not e.Handled Then
            If e.KeyChar = Microsoft.VisualBasic.ChrW(Keys.Return) Then
                CommitZoomValue_And_Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True to discard the key. Digits, backspace, comma, period and the Ctrl+C, Ctrl+V and
    ''' Ctrl+Z control codes pass.
    ''' </summary>
    Private Function TrapKey(ByVal a_CharCode As Integer) As Boolean

        Dim trap As Boolean = False

        'numbers, comma, period
        If ((a_CharCode >= 48) And (a_CharCode <= 57)) Or _
            a_CharCode = 8 Or _
            a_CharCode = 44 Or _
            a_CharCode = 46 Or _
            a_CharCode = 3 Or _
            a_CharCode = 22 Or _
            a_CharCode = 26 Then

            trap = False

        Else
            trap = True
        End If

        Return trap
    End Function
#End Region


#Region "dlgZoomTo_Load ****************************************************************"

    Private Sub dlgZoomTo_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Shows the zoom as a percentage in the current culture, which is also what TryParse reads on
        ' commit. A factor of 0.75 shows as 75.
        txtPercent.Text = (_gfxSurfaceRef.CurrentZoomValue * 100).ToString
        txtPercent.ScrollToCaret()

    End Sub

#End Region

End Class
