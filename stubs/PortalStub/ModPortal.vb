' Stand-in for the game's web portal (ModMain.BaseURL), which can't be had here: a small console
' program on HttpListener that answers makeonline.php, makeoffline.php and VERSION for the game.
' Usage: mono PortalStub.exe <port> <published version>; it listens on 127.0.0.1 only.
Imports System.Net

Module ModPortal

    ''' <summary>
    ''' Players now online by name: chess version, port and the caller's address.
    ''' </summary>
    Private Online As New Dictionary(Of String, String)

    Public Sub Main(ByVal args() As String)
        Dim port As Integer = CInt(args(0))
        Dim version As String = args(1)
        Dim listener As New HttpListener
        listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
        listener.Start()
        Console.WriteLine("Portal stand-in on http://127.0.0.1:" & port & "/ publishing version " & version)

        Do
            Dim context As HttpListenerContext = listener.GetContext()
            Dim request As HttpListenerRequest = context.Request
            Dim page As String = request.Url.Segments(request.Url.Segments.Length - 1)
            Dim name As String = request.QueryString("name")
            Dim answer As String
            Console.WriteLine(request.RemoteEndPoint.Address.ToString & " " & request.Url.PathAndQuery)

            Select Case page
                Case "makeonline.php"
                    Online(name) = "chessversion=" & request.QueryString("chessversion") & " port=" & request.QueryString("port") & _
                                   " address=" & request.RemoteEndPoint.Address.ToString
                    answer = name
                Case "makeoffline.php"
                    Online.Remove(name)
                    answer = name
                Case "VERSION"
                    answer = version
                Case Else
                    context.Response.StatusCode = 404
                    answer = "Not found"
            End Select

            For Each player As KeyValuePair(Of String, String) In Online
                Console.WriteLine("  online: " & player.Key & " " & player.Value)
            Next
            Dim bytes() As Byte = System.Text.Encoding.ASCII.GetBytes(answer)
            context.Response.ContentLength64 = bytes.Length
            context.Response.OutputStream.Write(bytes, 0, bytes.Length)
            context.Response.Close()
        Loop
    End Sub

End Module
