''' <summary>
''' Hosts one of each control of Ctrls, gives it a little data and writes its events to the console.
''' </summary>
Public Class MainForm
    Inherits Form

    ''' <summary>
    ''' Unhandled exceptions on the UI thread are written to the console and the message loop keeps
    ''' running, because this handler is attached before Application.Run starts the loop.
    ''' </summary>
    Shared Sub Main()
        AddHandler Application.ThreadException, Sub(s, e) Console.WriteLine("error " & e.Exception.Message)
        Application.Run(New MainForm)
    End Sub

    ''' <summary>
    ''' Bounds are set before the control is added, so it joins the form already at its final
    ''' position and size.
    ''' </summary>
    Private Sub Place(ByVal c As Control, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer, ByVal h As Integer)
        c.SetBounds(x, y, w, h)
        Controls.Add(c)
    End Sub

    Private Sub Print(ByVal s As String)
        Console.WriteLine(s)
    End Sub

    Public Sub New()
        Name = "MainForm"
        Text = "Ctrls example"
        ClientSize = New Size(1240, 700)

        Dim btn As New newBtn With {._MyLabelT = "确定"}
        AddHandler btn.Click, Sub() Print("newBtn click")
        Place(btn, 10, 10, 110, 40)

        Dim plain As New CmLi With {._MyLabelT = "条目"}
        AddHandler plain.MyEvents, Sub(re) Print("CmLi.MyEvents " & re)
        Place(plain, 130, 10, 150, 30)
        ' With _ischeck set, the handler below flips _CheckEd on each MyEvents and prints the new
        ' state.
        Dim check As New CmLi With {._MyLabelT = "勾选", ._ischeck = True}
        AddHandler check.MyEvents, Sub(re)
                                       check._CheckEd = Not check._CheckEd
                                       Print("CmLi.MyEvents " & re & " checked " & check._CheckEd)
                                   End Sub
        Place(check, 130, 45, 150, 30)

        Dim second As New Form With {.Name = "SecondForm", .Text = "MenuLI form", .ClientSize = New Size(300, 120)}
        ' Closing the second form is cancelled. It is hidden and the main form shown again, so the
        ' form the menu shows stays alive and can be shown again.
        AddHandler second.FormClosing, Sub(s, e)
                                           e.Cancel = True
                                           second.Hide()
                                           Show()
                                       End Sub
        Dim menu As New MenuLI With {._MyLabelT = "菜单", ._Login = True, ._ShowFrm = second}
        AddHandler menu.Click, Sub() Print("MenuLI click")
        Place(menu, 10, 85, 270, 50)

        ' The password box is built first but placed under the user-name box, at y 185 against
        ' 145.
        Dim pass As New MytextBox With {._dText = "密码", ._passWord = True}
        Place(New MytextBox With {._dText = "用户名"}, 10, 145, 270, 30)
        Place(pass, 10, 185, 270, 30)

        Dim multi As New NewTextBox
        AddHandler multi.GetFous, Sub(got) Print("NewTextBox.GetFous " & got)
        Place(multi, 10, 225, 270, 60)

        Place(New SplitLine With {.Text = "分割线"}, 10, 295, 270, 30)

        ' _StrList is a comma-separated list, one entry per choice.
        Dim combo As New ComBox With {._StrList = "北京,上海,广州"}
        AddHandler combo.MyEvents, Sub(re) Print("ComBox.MyEvents " & re)
        Place(combo, 10, 335, 150, 32)
        Place(New MyComo With {._CmList = "COM,NET,ORG"}, 170, 335, 110, 33)

        Dim list As New NewListView With {._IsSel = True}
        Place(list, 300, 10, 450, 150)
        ' Each "|" part is a column title and its width; the eight columns match the eight cells
        ' of the rows below.
        list.AddTit("No,30|Domain,90|Reg,80|Up,80|Over,80|Status,50|Str,70|Del,120")
        list._WiList = New String() {"1", "c.com", "2010-01-01", "2020-01-01", "2021-01-01", "ok", "registered", "2021-02-01 10:00"}
        list._WiList = New String() {"2", "a.com", "2011-01-01", "2020-02-01", "2021-02-01", "ok", "registered", "2021-03-01 10:00"}
        ' This row has only three cells; when such a short row is selected, its third cell comes
        ' back as the record's Beian value.
        list._WiList = New String() {"3", "b.com", "京ICP备0001号"}
        AddHandler list.ItemSelect, Sub(d, col) Print("NewListView.ItemSelect " & d.Dname & " column " & col)
        Dim save As New Button With {.Text = "SaveCsv"}
        AddHandler save.Click, Sub() list.SaveCsv("domains")
        Place(save, 300, 165, 90, 25)

        Dim vir As New VirListView
        Place(vir, 300, 200, 450, 250)
        vir.AddTit("No,30|Domain,90|Reg,80|Up,80|Over,80|Status,80")
        vir.WiList = New String() {"1", "a.com", "2010-01-01", "2020-01-01", "2021-01-01", "ok"}
        vir.WiList = New String() {"2", "b.com", "2011-01-01", "2020-02-01", "2021-02-01", "ok"}
        vir.WiList = New String() {"3", "c.com", "2012-01-01", "2020-03-01", "2021-03-01", "ok"}
        AddHandler vir.ItemSelect, Sub(d, re) Print("VirListView.ItemSelect " & d & " " & re)
        ' The edit runs on Load, once the form exists. Each "column=value" pair sets that cell of
        ' the row whose domain matches, here column 5 of b.com; the list tests wait for such
        ' edits, so they land after a delay.
        AddHandler Load, Sub() vir.EditListView("b.com", "5=未被注册")

        Dim web As New WebBox
        AddHandler web.WebAct, Sub(re) Print("WebBox.WebAct " & re)
        Place(web, 770, 10, 450, 200)
        ' The page is looked up beside the program and handed over as a file URI.
        web._Url = New Uri(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "page.html")).AbsoluteUri

        ' _UnionUser ends up in the address the register button reports, as "reg.asp?u=U7".
        Dim log As New LogBox With {._UnionUser = "U7"}
        AddHandler log.BtnACt, Sub(b, act) Print("LogBox.BtnACt " & b & " " & act)
        Place(log, 770, 230, 390, 230)
    End Sub
End Class
