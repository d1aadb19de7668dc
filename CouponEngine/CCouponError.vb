Option Strict On
Option Explicit On

''' <summary>
''' One design-rule error found by a style engine's CheckForErrors: what is wrong and how to mend
''' it, both already read from CouponErrorStrings by the caller.
''' </summary>
Public NotInheritable Class CCouponError
    Private ReadOnly _strErrorMessage As String
    Private ReadOnly _strSolutionMessage As String

    Public ReadOnly Property ErrorMessageString() As String
        Get
            Return _strErrorMessage
        End Get
    End Property

    Public ReadOnly Property SolutionMessageString() As String
        Get
            Return _strSolutionMessage
        End Get
    End Property

    Public Sub New(ByVal a_strErrorMessage As String, ByVal a_strSolutionMessage As String)
        _strErrorMessage = a_strErrorMessage
        _strSolutionMessage = a_strSolutionMessage
    End Sub

    Public Overrides Function ToString() As String
        Return "Error=" & _strErrorMessage & " | " & "Solution=" & _strSolutionMessage
    End Function
End Class
