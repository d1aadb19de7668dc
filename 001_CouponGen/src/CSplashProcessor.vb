''' <summary>
''' Carries start-up progress text to the splash screen. Status is Shared, so start-up code can
''' report without holding the splash form; the text goes to every open form that implements
''' ISplashScreen (frmSplashScreen), and is kept when none is open.
''' </summary>
Public Class CSplashProcessor

    Private Shared _strStatus As String = ""

    Public Shared Property Status() As String
        Get
            Return _strStatus
        End Get
        Set(ByVal Value As String)
            _strStatus = Value
            For Each frmOpen As Form In Application.OpenForms
                If TypeOf frmOpen Is ISplashScreen Then
                    CType(frmOpen, ISplashScreen).SetStatusInfo(Value)
                End If
            Next
        End Set
    End Property

End Class
