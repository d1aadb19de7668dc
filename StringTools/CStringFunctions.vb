''' <summary>
''' String and file name helpers. File names may use "\" or "/" between folders.
''' </summary>
Public Class CStringFunctions

    ''' <summary>
    ''' The characters of a_strText in reverse order, used for mirrored text on the bottom layer.
    ''' </summary>
    Public Shared Function Reverse(ByVal a_strText As String) As String
        Return StrReverse(a_strText)
    End Function

    ''' <summary>
    ''' The file name with its folder and extension (from the last ".") left in place, the extension
    ''' removed; a name with no extension is returned as it is.
    ''' </summary>
    Public Shared Function RemoveFileExtension(ByVal a_strFileName As String) As String
        Dim intPeriod As Integer = GetExtensionPeriodIndex(a_strFileName)
        If intPeriod < 0 Then Return a_strFileName
        Return a_strFileName.Substring(0, intPeriod)
    End Function

    ''' <summary>
    ''' The extension after the last "." of the file name, without the period; "" when there is none.
    ''' </summary>
    Public Shared Function GetExtension_No_Period(ByVal a_strFileName As String) As String
        Dim intPeriod As Integer = GetExtensionPeriodIndex(a_strFileName)
        If intPeriod < 0 Then Return ""
        Return a_strFileName.Substring(intPeriod + 1)
    End Function

    ''' <summary>
    ''' The file name and extension, without the folder.
    ''' </summary>
    Public Shared Function GetFileName_And_Ext_Only(ByVal a_strFileName As String) As String
        Return a_strFileName.Substring(a_strFileName.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
    End Function

    ' Index of the period that starts the extension, or -1 when the file name part has none.
    Private Shared Function GetExtensionPeriodIndex(ByVal a_strFileName As String) As Integer
        Dim intPeriod As Integer = a_strFileName.LastIndexOf("."c)
        If intPeriod < a_strFileName.LastIndexOfAny(New Char() {"\"c, "/"c}) Then Return -1
        Return intPeriod
    End Function

End Class
