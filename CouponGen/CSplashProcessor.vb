''' <summary>
''' Carries start-up progress text to the splash screen. Status is Shared, so start-up code can
''' report without holding the splash form; the text goes to every open form that implements
''' ISplashScreen (frmSplashScreen).
''' </summary>
Public Class CSplashProcessor

    Public Shared WriteOnly Property Status() As String
        Set(ByVal Value As String)
            For Each frmOpen As Form In Application.OpenForms
                If TypeOf frmOpen Is ISplashScreen Then
                    CType(frmOpen, ISplashScreen).SetStatusInfo(Value)
                End If
            Next
        End Set
    End Property

End Class
