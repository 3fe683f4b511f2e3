<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Hosts a control on a shown form and drives it with real X input through xdotool.
''' </summary>
Module Ui
    ''' <summary>
    ''' Places the form at the screen origin with 220 spare pixels each way around the control at
    ''' (10,10), then pumps 300 ms so the form is painted before any xdotool input targets it.
    ''' </summary>
    Public Function Host(ByVal c As Control, Optional ByVal name As String = "HostForm") As Form
        Dim f As New Form
        f.Name = name
        f.StartPosition = FormStartPosition.Manual
        f.Location = New Point(0, 0)
        f.ClientSize = New Size(c.Width + 220, c.Height + 220)
        c.Location = New Point(10, 10)
        f.Controls.Add(c)
        f.Show()
        Pump(300)
        Return f
    End Function
    Public Sub Pump(ByVal ms As Integer)
        ' The deadline loop runs DoEvents at least once, even when ms is zero or negative.
        Dim t As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop While Now < t
    End Sub
    Public Function WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal ms As Integer = 3000) As Boolean
        Dim t As Date = Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            If cond() Then Return True
            Threading.Thread.Sleep(10)
        Loop While Now < t
        ' One last check after the deadline counts a condition that became true during the final
        ' sleep.
        Return cond()
    End Function
    Public Sub Xdo(ByVal args As String)
        Dim p As Process = Process.Start(New ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
        ' Blocks until xdotool exits, then pumps so the resulting X events reach the form.
        p.WaitForExit()
        Pump(150)
    End Sub
    Public Sub MoveTo(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        Dim p As Point = c.PointToScreen(New Point(x, y))
        Xdo("mousemove " & p.X & " " & p.Y)
    End Sub
    Public Function Px(ByVal c As Control, ByVal x As Integer, ByVal y As Integer) As Integer
        ' Masking off alpha leaves RGB in 0 to &HFFFFFF.
        Return CType(c.BackgroundImage, Bitmap).GetPixel(x, y).ToArgb And &HFFFFFF
    End Function
    Public Function Inked(ByVal c As Control, ByVal r As Rectangle) As Boolean
        For x As Integer = r.Left To r.Right - 1
            For y As Integer = r.Top To r.Bottom - 1
                ' Compares the packed value, so any pixel whose red byte is below &H40 counts,
                ' e.g. &H3FFFFF.
                If Px(c, x, y) < &H404040 Then Return True
            Next
        Next
        Return False
    End Function
    Public Sub Click(ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        MoveTo(c, x, y)
        Xdo("click 1")
        ' Waiting a full double-click interval keeps the next click from joining this one.
        Pump(SystemInformation.DoubleClickTime)
    End Sub
End Module
