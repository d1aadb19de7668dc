''' <summary>
''' Contract for a splash screen that shows a startup status message.
''' </summary>
Public Interface ISplashScreen

    Sub SetStatusInfo(ByVal NewStatusInfo As String)

End Interface
