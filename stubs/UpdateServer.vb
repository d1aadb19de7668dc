' Stand-in for the vendor's update server, which can't be had here. Help > Check for updates reads
' versions.xml from that server; this answers every HTTP GET with the versions.xml beside it (or the
' file given as the second argument). Nothing in the program is changed to reach it: start the
' program with http_proxy=http://127.0.0.1:<port> (Mono's web requests honour it), and the request
' for the vendor's URL comes here. Run: mono UpdateServer.exe [port, default 8765] [file]
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Module UpdateServer

    Sub Main(ByVal args() As String)
        Dim intPort As Integer = If(args.Length > 0, CInt(args(0)), 8765)
        Dim strFile As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "versions.xml"))

        Dim listener As New TcpListener(IPAddress.Loopback, intPort)
        listener.Start()
        Console.WriteLine("Serving " & strFile & " at http://127.0.0.1:" & intPort)

        Do
            Using client As TcpClient = listener.AcceptTcpClient()
                Dim stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                ' The request line, e.g. "GET http://host/path/versions.xml HTTP/1.1"; the headers
                ' up to the empty line are read past.
                Console.WriteLine(reader.ReadLine())
                Do While Not String.IsNullOrEmpty(reader.ReadLine())
                Loop

                Dim bytBody() As Byte = File.ReadAllBytes(strFile)
                Dim bytHeader() As Byte = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/xml" & vbCrLf &
                                                                 "Content-Length: " & bytBody.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(bytHeader, 0, bytHeader.Length)
                stream.Write(bytBody, 0, bytBody.Length)
            End Using
        Loop
    End Sub

End Module
