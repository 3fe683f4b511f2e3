''' <summary>
''' LogBox against the portal stand-in (stubs/Portal), started here and reached as the proxy.
''' </summary>
Public Class LogBoxTests
    Implements IDisposable
    Private ReadOnly Portal As Process
    Private ReadOnly Box As New Ctrls.LogBox With {._UnionUser = "U7"}
    Private ReadOnly Acts As New List(Of String)

    Public Sub New()
        Dim free As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        free.Start()
        Dim port As Integer = CType(free.LocalEndpoint, Net.IPEndPoint).Port
        free.Stop()
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Portal.exe")
        Portal = Process.Start(New ProcessStartInfo("mono", exe & " " & port & " alice secret") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Portal.StandardOutput.ReadLine()
        Net.WebRequest.DefaultWebProxy = New Net.WebProxy("127.0.0.1", port)
        AddHandler Box.BtnACt, Sub(btn, act)
                                   SyncLock Acts
                                       Acts.Add(btn & " " & act)
                                   End SyncLock
                               End Sub
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Portal.Kill()
    End Sub

    Private Function SignIn(ByVal pass As String) As String
        Box.MytextBox2._text = ""
        Click(Box.MytextBox2, 100, 16)
        Xdo("type " & pass)
        ' Acts is cleared just before pressing sign-in, so Single sees only this attempt. The wait
        ' is up to 5000 ms because the answer arrives from another thread.
        Acts.Clear()
        Click(Box.NewBtn2, 50, 25)
        Assert.True(WaitFor(Function() Acts.Count > 0, 5000))
        Return Acts.Single
    End Function

    <Fact>
    Public Sub AccountSignInGetsVipPromptOrError()
        Dim f As Form = Host(Box)
        Click(Box.MytextBox1, 100, 16)
        Xdo("type alice")
        Assert.Equal("Vip http://portal.example/vip.asp?userid=alice&password=5eb65d433a752f20d1da4eb86c784c8a", SignIn("secret"))
        Assert.Equal("Login 用户名或密码错误", SignIn("wrong"))
        f.Close()
    End Sub

    <Fact>
    Public Sub SessionReplyWithoutSeparatorRaisesNothing()
        Dim answer = GetType(Ctrls.LogBox).GetMethod("getSession_MyEvents", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' A reply without "|" raises nothing; "Login|qq1" raises Login VIPOK.
        answer.Invoke(Box, {"会话已过期"})
        Assert.Empty(Acts)
        answer.Invoke(Box, {"Login|qq1"})
        Assert.Equal({"Login VIPOK"}, Acts)
    End Sub

    <Fact>
    Public Sub GetSourceGivesEmptyTextWhenTheRequestFails()
        Dim got As String = Nothing
        Dim gs As New Ctrls.GetSource("http://portal.example/api/none.asp")
        AddHandler gs.MyEvents, Sub(re) got = re
        gs.GetAll()
        Assert.Equal("", got)
    End Sub

    <Fact>
    Public Sub RegisterGivesRegUrl()
        Dim f As Form = Host(Box)
        Click(Box.NewBtn1, 50, 25)
        Assert.Equal({"Reg http://portal.example/reg.asp?u=U7"}, Acts)
        f.Close()
    End Sub
End Class
