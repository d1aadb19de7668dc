''' <summary>
''' The board details typed into frmCITS_Export. They head the CITS text file, one line each, in
''' the same "&lt;Tag&gt; value" form as the structure records written after them.
''' </summary>
Public Class CCITS_BoardData

    Public Property Customer As String = ""
    Public Property BoardType As String = ""
    Public Property PartNumber As String = ""
    Public Property RevisionNumber As String = ""
    Public Property Notes As String = ""

    Public Sub WriteToFile(ByRef sw As System.IO.StreamWriter)
        sw.WriteLine("<Customer> " & Customer)
        sw.WriteLine("<Board Type> " & BoardType)
        sw.WriteLine("<Part Number> " & PartNumber)
        sw.WriteLine("<Revision Number> " & RevisionNumber)
        sw.WriteLine("<Notes> " & Notes)
    End Sub

End Class
