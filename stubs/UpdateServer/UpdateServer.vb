' Stand-in for the vendor's update server (installs.vendor.example and the www.vendor.example
' feeds). A loopback HTTP server that clients reach as their proxy (http_proxy): it answers each
' request with the file site/<host>/<path> (the query is ignored), an empty page for a folder,
' and 404 otherwise.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Module UpdateServer

    ''' <summary>Usage: UpdateServer.exe [port] [site folder]. Serves until the process ends.</summary>
    Sub Main(ByVal args() As String)
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 18099)
        Dim site As String = If(args.Length > 1, args(1), Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "site"))
        Start(site, port)
        Console.WriteLine("Update server on http://127.0.0.1:" & port & "/ serving " & site)
        Thread.Sleep(Timeout.Infinite)
    End Sub

    ''' <summary>Starts serving site on 127.0.0.1:port (0 picks a free port) and returns the listener.</summary>
    Public Function Start(ByVal site As String, Optional ByVal port As Integer = 0) As TcpListener
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Dim t As New Thread(Sub() AcceptLoop(listener, site))
        t.IsBackground = True
        t.Start()
        Return listener
    End Function

    Private Sub AcceptLoop(ByVal listener As TcpListener, ByVal site As String)
        Try
            Do
                Dim client As TcpClient = listener.AcceptTcpClient()
                ThreadPool.QueueUserWorkItem(Sub() Answer(client, site))
            Loop
        Catch ex As Exception
            ' The listener was stopped.
        End Try
    End Sub

    Private Sub Answer(ByVal client As TcpClient, ByVal site As String)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim reader As New StreamReader(stream)
            Dim requestLine As String = reader.ReadLine()
            Dim host As String = ""
            Dim line As String = reader.ReadLine()
            Do While Not String.IsNullOrEmpty(line)
                If line.ToLower().StartsWith("host:") Then host = line.Substring(5).Trim()
                line = reader.ReadLine()
            Loop
            If requestLine Is Nothing Then Return
            ' A proxy request names the whole URL; a direct one only the path.
            Dim target As String = requestLine.Split(" "c)(1)
            Dim url As New Uri(If(target.StartsWith("http"), target, "http://" & host & target))
            Dim local As String = Path.Combine(site, url.Host, Uri.UnescapeDataString(url.AbsolutePath).TrimStart("/"c))
            Dim status As String = "200 OK"
            Dim body() As Byte = New Byte() {}
            If File.Exists(local) Then
                body = File.ReadAllBytes(local)
            ElseIf Not Directory.Exists(local) Then
                status = "404 Not Found"
            End If
            Dim head As String = "HTTP/1.1 " & status & vbCrLf & "Content-Length: " & body.Length & vbCrLf &
                "Content-Type: " & If(local.EndsWith(".png"), "image/png", "text/xml") & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
            Dim headBytes() As Byte = Text.Encoding.ASCII.GetBytes(head)
            stream.Write(headBytes, 0, headBytes.Length)
            stream.Write(body, 0, body.Length)
            stream.Flush()
        End Using
    End Sub
End Module
