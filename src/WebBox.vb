' A user control hosts a WebBrowser inset by one pixel and paints a one-pixel border around it
' after base painting. Links that would open a new browser window are intercepted and either
' raised through WebAct or given to OpenUrl on another thread. _Url and _ShowBar pass their values
' to the browser at once, while the border color is only read when painting.
Imports System.ComponentModel
Imports DoLib
Imports System.Threading

Public Class WebBox
    Public Event WebAct(ByVal re As String)
    Dim Url As String = "about:blank"
    Dim BorderColor As Color = Color.FromArgb(221, 221, 221)
    Dim ShowBar As Boolean = False
    Dim newWindow As Boolean = True
    Public Property _Url() As String
        Get
            Return Url
        End Get
        Set(ByVal value As String)
            Url = value
            ' Url is stored before New Uri runs, so a string that New Uri rejects throws here but
            ' the field already holds it.
            WebBrowser1.Url = New Uri(value)
        End Set
    End Property
    Public Property _BoderColor() As Color
        Get
            Return BorderColor
        End Get
        Set(ByVal value As Color)
            ' No repaint is requested, so the new color shows at the next paint.
            BorderColor = value
        End Set
    End Property
    Public Property _ShowBar() As Boolean
        Get
            Return ShowBar
        End Get
        Set(ByVal value As Boolean)
            ShowBar = value
            WebBrowser1.ScrollBarsEnabled = value
        End Set
    End Property
    Public Property _NewWindow() As Boolean
        Get
            Return newWindow
        End Get
        Set(ByVal value As Boolean)
            newWindow = value
        End Set
    End Property
    Private Sub WebBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With WebBrowser1
            ' The one-pixel inset leaves a frame for the border; for a 200x100 control the browser
            ' is 198x98 at (1,1), and the anchors keep that gap on resize.
            .Left = 1
            .Top = 1
            .Width = Me.Width - 2
            .Height = Me.Height - 2
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        End With
    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' The border is drawn after base processing, so it lies on top of the control's own
        ' painting.
        MyBase.WndProc(m)
        If (m.Msg = 15) Then
            Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
            Using p As New Pen(BorderColor, 1)
                ' Width-1 and Height-1 keep the one-pixel outline inside the control, e.g. columns
                ' 0 to 199 for width 200.
                g.DrawRectangle(p, Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.Width - 1, Me.Height - 1)
            End Using
            g.Dispose()
        End If
    End Sub
    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
    End Sub

    Private Sub WebBrowser1_NewWindow(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles WebBrowser1.NewWindow
        ' The browser's own new window never opens: the link goes to WebAct or to OpenUrl.
        e.Cancel = True
        Try
            ' sender is late-bound; if the element or attribute is missing, the empty Catch
            ' swallows the error and nothing opens.
            Dim re As String = sender.Document.ActiveElement.GetAttribute("href")
            If newWindow = False Then
                RaiseEvent WebAct(re)
                Exit Sub
            End If
            ' The link is lowercased before the prefix test, so the match ignores case and the
            ' action text passed to WebAct is lowercase. OpenUrl gets the link as it was written.
            Dim act As String = "http://showact="
            Dim link As String = re
            re = LCase(re)
            If Microsoft.VisualBasic.Left(re, Len(act)) = act Then
                RaiseEvent WebAct(re.Replace(act, ""))
            Else
                Dim ou As New OpenUrl(link)
                Dim thu As New Thread(AddressOf ou.OpenUrl)
                thu.Start()
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub NotifyIcon1_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
    End Sub
End Class
