' Stand-in for CreateCitsFile.exe, the converter that belongs to the CITS test system and can't be
' had here. File > Export > CITS (frmCITS_Export) writes the board and structure records to a text
' file named from the chosen .cif name with ".txt" before the extension ("Board.cif" gives
' "Board.txt.cif"), then starts this beside CouponGen.exe with that file. The real .cif format isn't
' known: this writes "Board.cif" beside the text file, a header line that says so, then the records
' as they were read. Run: mono CreateCitsFile.exe <text file>
Imports System.IO

Module CreateCitsFile

    Sub Main(ByVal args() As String)
        Dim strTextFile As String = args(0)
        ' "Board.txt.cif" (or "Board.txt") gives "Board.cif".
        Dim strCifFile As String = Path.Combine(Path.GetDirectoryName(strTextFile), Path.ChangeExtension(Path.GetFileNameWithoutExtension(strTextFile), ".cif"))

        Dim lstLines As New List(Of String)
        lstLines.Add("; CITS test file from the CreateCitsFile stand-in: the real .cif format isn't known, so the records below are those of " & Path.GetFileName(strTextFile) & " as they were read.")
        lstLines.AddRange(File.ReadAllLines(strTextFile))
        File.WriteAllLines(strCifFile, lstLines)
    End Sub

End Module
