' Supplies the splash form shown while the app starts and, when a later launch is routed to this
' running instance, hands that launch's first command-line argument to the main form if it names a
' CXF file.
Option Explicit On
Option Strict On

Imports StackLayerData
Imports ApplicationSettings
Imports Strings = Microsoft.VisualBasic.Strings
Imports System.Data.SqlTypes
Imports StringTools
Imports SI_ImageControl_DLL

Namespace My

Partial Class MyApplication

   Private Sub MyApplication_Startup(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup

   End Sub

   ''' <summary>
   ''' frmSplashScreen shows while the main window is built; CSplashProcessor.Status writes to it.
   ''' </summary>
   Protected Overrides Sub OnCreateSplashScreen()
      Me.SplashScreen = Global.CouponGen.frmSplashScreen
   End Sub

   Public Sub Me_StartupNextInstance(sender As Object, e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance

      ' Only the first argument is read; a launch with no arguments does nothing.
      If e.CommandLine.Count > 0 Then

         Dim strArgument As String = e.CommandLine(0)
         ' UCase makes the match ignore case, so other extensions are silently ignored.
         Select Case UCase(CStringFunctions.GetExtension_No_Period(strArgument))
            Case "CXF"
               frmMain.OpenFile_ExternalEvent(strArgument)
         End Select
      End If
   End Sub

End Class

End Namespace
