''' <summary>
''' Login panel that takes credentials or starts a third-party sign-in, and reports results to its
''' host only through the BtnACt event, which carries an action name and a URL or status. Password
''' login hashes the typed password with MD5Y. It then queries the login API on a new thread through
''' GetSource and passes the reply on. The two third-party buttons open a redirect page in the
''' browser, tagged with a fresh Scli stamp. They then poll the session API with that stamp until it
''' answers. Both paths share UserId and Password, and a session reply overwrites them.
''' </summary>
Public Class LogBox
    Private UserId As String
    Private Password As String
    Private UnionUser As String
    ''' <summary>
    ''' Timestamp key sent with third-party redirects and session polls; each such click replaces
    ''' it, so the poll asks about that attempt.
    ''' </summary>
    Private Scli As String = NowToStr()
    Public Event BtnACt(ByVal btn As String, ByVal act As String)
    Public Property _Userid As String
        Get
            Return UserId
        End Get
        Set(ByVal value As String)
            UserId = value
        End Set
    End Property
    Public Property _UserPass As String
        Get
            Return Password
        End Get
        Set(ByVal value As String)
            Password = value

        End Set
    End Property
    Public Property _UnionUser As String
        Get
            Return UnionUser
        End Get
        Set(ByVal value As String)
            UnionUser = value
        End Set
    End Property

    Private Sub NewBtn2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn2.Click
        UserId = MytextBox1._text
        Password = MytextBox2._text
        LoginOk()
    End Sub
    Private Sub LoginOk()
        Try
            ' From here on Password holds the 32-character hex digest, so the Vip URL later built
            ' from it carries the digest, not the typed text.
            Password = MD5Y(Password, 32)
            Dim web As String = "http://portal.example/api/login.asp?action=login&userid=" + Uri.EscapeDataString(UserId) + "&password=" + Password
            Dim GS As New GetSource(web)
            AddHandler GS.MyEvents, New GetSource.MyEventsEventHandler(AddressOf getCode_MyEvents)
            ' The request runs off the UI thread, and its reply is delivered to getCode_MyEvents.
            Dim t As New System.Threading.Thread(AddressOf GS.GetAll)
            t.Start()
        Catch ex As Exception
            MsgBox("未知错误")
        End Try
    End Sub

    Private Sub getCode_MyEvents(ByVal re As String)
        ' The reply VIPERR asks the host to open the VIP page; every other reply, including error
        ' text, is passed on unchanged as a Login action.
        If re = "VIPERR" Then
            RaiseEvent BtnACt("Vip", "http://portal.example/vip.asp?userid=" + Uri.EscapeDataString(UserId) + "&password=" + Password)

        Else
            RaiseEvent BtnACt("Login", re)
        End If
    End Sub
    Private Sub getSession_MyEvents(ByVal re As String)
        ' An empty reply means the session is not ready yet: the handler waits one second and
        ' starts another poll, repeating until the server returns text.
        If re <> "" Then
            Dim act As String = Split(re, "|")(0)
            ' The reply has the form act|user, so Vip|abc gives act Vip and UserId abc.
            _Userid = re.Replace(act + "|", "")
            _UserPass = UserId

            Password = MD5Y(Password, 32)

            ' An action other than Login or Vip raises no event.
            Select Case act
                Case "Login"
                    RaiseEvent BtnACt("Login", "VIPOK")
                Case "Vip"
                    RaiseEvent BtnACt("Vip", "http://portal.example/vip.asp?u=" + UnionUser + "&userid=" + UserId + "&password=" + Password)

            End Select
        Else
            Threading.Thread.Sleep(1000)
            GetSession(Scli)
        End If

    End Sub
    Private Sub NewBtn1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn1.Click
        RaiseEvent BtnACt("Reg", "http://portal.example/reg.asp?u=" + UnionUser)
    End Sub

    Private Sub MytextBox1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MytextBox1.Load

    End Sub
    Private Sub MytextBox1_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MytextBox1.MouseLeave


    End Sub

    Private Sub LogBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub NewBtn3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn3.Click
        Scli = NowToStr()
        ' The browser carries the user through the external sign-in, while this control learns the
        ' outcome only by polling with the same Scli.
        Dim web As String = "http://portal.example/login/qq/redirect.asp?u=" + UnionUser + "&Scli=" + Scli
        Process.Start(web)
        GetSession(Scli)
    End Sub
    Private Sub GetSession(ByVal li)

        Dim web As String = "http://portal.example/api/session.asp?Scli=" & li
        Dim GS As New GetSource(web)
        AddHandler GS.MyEvents, New GetSource.MyEventsEventHandler(AddressOf getSession_MyEvents)
        Dim t As New System.Threading.Thread(AddressOf GS.GetAll)
        t.Start()
    End Sub
    Private Sub NewBtn3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub NewBtn4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn4.Click
        Scli = NowToStr()
        Dim web As String = "http://portal.example/login/sina/redirect.asp?u=" + UnionUser + "&Scli=" + Scli
        Process.Start(web)
        GetSession(Scli)
    End Sub

    Private Sub NewBtn4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewBtn4.Load

    End Sub

    Private Sub Panel1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Dim _borderColor As Color = Color.FromArgb(221, 221, 221)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromHwnd(Panel1.Handle)

        Using p As New System.Drawing.Pen(_borderColor, 1)
            ' Width and Height minus one keep the right and bottom edges of the 1-pixel border
            ' inside the panel.
            g.DrawRectangle(p, Panel1.ClientRectangle.Left, Panel1.ClientRectangle.Top, Panel1.Width - 1, Panel1.Height - 1)
        End Using
        g.Dispose()
    End Sub
End Class
