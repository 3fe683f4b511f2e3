' Stand-in for the sign-in portal at http://portal.example that LogBox talks to. It is not that
' service: it knows one account, given on its command line, and answers LogBox's three paths.
' Usage: mono Portal.exe PORT USER PASSWORD. It listens on 127.0.0.1:PORT and takes requests in
' proxy form ("GET http://portal.example/api/login.asp?... HTTP/1.1"), so a client reaches it
' through http_proxy=http://127.0.0.1:PORT (or WebRequest.DefaultWebProxy).
Imports System.Net.Sockets

Module Portal
    Private User As String
    Private PassMd5 As String
    Private Sessions As New Dictionary(Of String, String)

    Sub Main(ByVal args() As String)
        User = args(1)
        PassMd5 = Md5Hex(args(2))
        Dim listener As New TcpListener(Net.IPAddress.Loopback, CInt(args(0)))
        listener.Start()
        Console.WriteLine("portal stand-in on 127.0.0.1:" & args(0))
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            Threading.ThreadPool.QueueUserWorkItem(Sub() Answer(client))
        Loop
    End Sub

    Private Sub Answer(ByVal client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim reader As New IO.StreamReader(stream)
            Dim line As String = reader.ReadLine()
            Do While reader.ReadLine() <> ""
            Loop
            If line Is Nothing Then Exit Sub
            Dim url As New Uri(New Uri("http://portal.example"), line.Split(" "c)(1))
            Dim body As String = Reply(url.AbsolutePath, Query(url.Query))
            Console.WriteLine(line & " -> " & If(body, "404"))
            Dim bytes() As Byte = Text.Encoding.UTF8.GetBytes(If(body, "not found"))
            Dim head As String = "HTTP/1.1 " & If(body Is Nothing, "404 Not Found", "200 OK") & vbCrLf &
                "Content-Type: text/html; charset=utf-8" & vbCrLf & "Content-Length: " & bytes.Length & vbCrLf &
                "Connection: close" & vbCrLf & vbCrLf
            Dim headBytes() As Byte = Text.Encoding.ASCII.GetBytes(head)
            stream.Write(headBytes, 0, headBytes.Length)
            stream.Write(bytes, 0, bytes.Length)
        End Using
    End Sub

    Private Function Reply(ByVal path As String, ByVal q As Dictionary(Of String, String)) As String
        Select Case path
            Case "/api/login.asp"
                ' No account is VIP here: the right account gets the unpaid answer.
                If Value(q, "userid") = User AndAlso Value(q, "password") = PassMd5 Then Return "VIPERR"
                Return "用户名或密码错误"
            Case "/login/qq/redirect.asp", "/login/sina/redirect.asp"
                ' A browser's visit stands for a finished third-party sign-in.
                SyncLock Sessions
                    Sessions(Value(q, "Scli")) = path.Split("/"c)(2) & Value(q, "Scli")
                End SyncLock
                Return "<html><body>signed in, return to the program</body></html>"
            Case "/api/session.asp"
                SyncLock Sessions
                    If Sessions.ContainsKey(Value(q, "Scli")) Then Return "Vip|" & Sessions(Value(q, "Scli"))
                End SyncLock
                Return ""
        End Select
        Return Nothing
    End Function

    Private Function Query(ByVal q As String) As Dictionary(Of String, String)
        Dim d As New Dictionary(Of String, String)
        For Each pair As String In q.TrimStart("?"c).Split("&"c)
            Dim kv() As String = pair.Split("="c)
            If kv.Length = 2 Then d(kv(0)) = Uri.UnescapeDataString(kv(1))
        Next
        Return d
    End Function

    Private Function Value(ByVal q As Dictionary(Of String, String), ByVal key As String) As String
        If q.ContainsKey(key) Then Return q(key)
        Return ""
    End Function

    Private Function Md5Hex(ByVal s As String) As String
        Dim hash() As Byte = Security.Cryptography.MD5.Create().ComputeHash(Text.Encoding.ASCII.GetBytes(s))
        Return String.Concat(hash.Select(Function(b) b.ToString("x2")))
    End Function
End Module
