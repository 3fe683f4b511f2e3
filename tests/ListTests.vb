''' <summary>
''' These tests exercise the list controls through a hosted form and real clicks: row and cell
''' selection, header sorting, check boxes, delayed edits with menu counts and filters, the sorter,
''' the CSV builder and the domain lookup. Rows are added one array per assignment. Most checks then
''' read the rows back column by column in display order. Edits on VirListView land after a delay,
''' so those asserts wait on WaitFor or Pump before reading labels or sizes.
''' </summary>
Public Class ListTests
    Private Shared ReadOnly Rows As String()() = {
        New String() {"1", "c.com", "2010-01-01", "2020-01-01", "2021-01-01", "ok", "registered", "2021-02-01 10:00"},
        New String() {"2", "a.com", "2011-01-01", "2020-02-01", "2021-02-01", "ok", "registered", "2021-03-01 10:00"},
        New String() {"3", "b.com", "2012-01-01", "2020-03-01", "2021-03-01", "ok", "registered", "2021-04-01 10:00"}}
    ''' <summary>
    ''' Column widths 30 and 80 put column 0 at x 0–30, column 1 at 30–110 and column 2 at 110–190;
    ''' the clicks below rely on this.
    ''' </summary>
    Private Const Tit As String = "No,30|Domain,80|Reg,80|Up,80|Over,80|Status,40|Str,60|Del,100"

    Private Shared Function Texts(ByVal lv As ListView, ByVal col As Integer) As String()
        ' Reads one column of every row in display order; each row must have at least col+1 cells.
        Return Enumerable.Range(0, lv.Items.Count).Select(Function(i) lv.Items(i).SubItems(col).Text).ToArray
    End Function
    Private Shared Sub ClickRow(ByVal lv As ListView, ByVal row As Integer, ByVal x As Integer)
        ' Clicking 4 pixels below a row's top keeps the hit inside that row; x picks the column.
        Click(lv, x, lv.GetItemRect(row).Top + 4)
    End Sub

    <Fact>
    Public Sub NewListViewRaisesDoInfoOnceWithin100ms()
        Dim n As New Ctrls.NewListView With {.Size = New Size(600, 150)}
        n.AddTit(Tit)
        Dim got As New List(Of DoLib.DoInfo), cols As New List(Of String)
        AddHandler n.ItemSelect, Sub(di, s)
                                     got.Add(di)
                                     cols.Add(s)
                                 End Sub
        Dim f As Form = Host(n)
        For Each r In Rows
            n._WiList = r
        Next
        n._WiList = New String() {"4", "d.com", "京ICP"}
        ' x = 130 falls in column 2 (110–190), so the column reported is "2".
        ClickRow(n.ListViewNF1, 0, 130)
        Dim d As DoLib.DoInfo = got.Single
        ' DelTime keeps only "2021-02-01" of the cell "2021-02-01 10:00".
        Assert.Equal({"c.com", "2010-01-01", "2020-01-01", "2021-01-01", "ok", "registered", "2021-02-01"},
                     {d.Dname, d.RegTime, d.UpTime, d.OverTime, d.Status, d.DoStaStr, d.DelTime})
        Assert.Equal("2", cols.Single)
        Dim args As New MouseEventArgs(MouseButtons.Left, 1, 130, n.ListViewNF1.GetItemRect(0).Top + 4, 0)
        Dim onClick = GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' Two direct OnMouseClick calls in quick succession add only one record, so got reaches 2,
        ' not 3; after waiting 300 ms the next call is accepted.
        onClick.Invoke(n.ListViewNF1, {args})
        onClick.Invoke(n.ListViewNF1, {args})
        Assert.Equal(2, got.Count)
        Pump(300)
        onClick.Invoke(n.ListViewNF1, {args})
        Assert.Equal(3, got.Count)
        ' x = 100 is in the Domain column; the short row's third cell comes back as Beian.
        ClickRow(n.ListViewNF1, 3, 100)
        Assert.Equal({"d.com", "京ICP"}, {got(3).Dname, got(3).Beian})
        f.Close()
    End Sub

    <Fact>
    Public Sub NewListViewChecksAndSortsByColumn()
        Dim n As New Ctrls.NewListView With {.Size = New Size(600, 150), ._IsSel = True}
        n.AddTit(Tit)
        Dim f As Form = Host(n)
        For Each r In Rows
            n._WiList = r
        Next
        Dim lv As ListView = n.ListViewNF1
        Assert.Equal({"c.com", "a.com", "b.com"}, Texts(lv, 1))
        ' Eight pixels above the first row is the header; x = 50 hits Domain. The first click
        ' sorts ascending, the second descending.
        Click(lv, 50, lv.GetItemRect(0).Top - 8)
        Assert.Equal({"a.com", "b.com", "c.com"}, Texts(lv, 1))
        Click(lv, 50, lv.GetItemRect(0).Top - 8)
        Assert.Equal({"c.com", "b.com", "a.com"}, Texts(lv, 1))
        Assert.Empty(n.GetCheck)
        ' With _IsSel, a click 8 pixels in from the row's left edge ticks its check box. After the
        ' descending sort, row 1 is b.com.
        Click(lv, lv.GetItemRect(1).Left + 8, lv.GetItemRect(1).Top + 8)
        Assert.Equal({"b.com"}, n.GetCheck.Cast(Of String))
        n.SelAll()
        Assert.Equal({"c.com", "b.com", "a.com"}, n.GetCheck.Cast(Of String))
        f.Close()
    End Sub

    Private Shared Function NewVir(ByVal buy As Boolean, ByRef f As Form) As Ctrls.VirListView
        ' _SoftBuy decides whether the top menu filters the view, as the next two tests show.
        Dim v As New Ctrls.VirListView With {.Size = New Size(600, 200), ._SoftBuy = buy}
        v.AddTit(Tit)
        f = Host(v)
        For Each r In Rows
            v.WiList = r
        Next
        Return v
    End Function

    <Fact>
    Public Sub VirListViewEditsFilesCountsAndSelects()
        Dim f As Form = Nothing
        Dim v As Ctrls.VirListView = NewVir(False, f)
        Dim got As String = Nothing
        AddHandler v.ItemSelect, Sub(d, s) got = d & "=" & s
        Assert.Equal(3, v.ListViewNF1.VirtualListSize)
        ' Setting column 3 to "未被注册" counts b.com under Label2 and "已被注册" counts it under Label3.
        ' An unknown domain changes nothing, and re-editing b.com moves it from one count to the
        ' other.
        v.EditListView("b.com", "2=x,3=未被注册")
        Assert.True(WaitFor(Function() v.TopMenu1.Label2.Text = "可以注册(1)"))
        Assert.Equal({"全部(3)", "无法注册(0)"}, {v.TopMenu1.Label1.Text, v.TopMenu1.Label3.Text})
        ' Index 2 is b.com in insertion order.
        Assert.Equal({"x", "未被注册"}, {v.GetAllListViewItems(2).SubItems(2).Text, v.GetAllListViewItems(2).SubItems(3).Text})
        v.EditListView("a.com", "3=已被注册")
        Assert.True(WaitFor(Function() v.TopMenu1.Label3.Text = "无法注册(1)"))
        v.EditListView("z.com", "3=未被注册")
        Pump(300)
        Assert.Equal("可以注册(1)", v.TopMenu1.Label2.Text)
        v.EditListView("b.com", "3=已被注册")
        Assert.True(WaitFor(Function() v.TopMenu1.Label3.Text = "无法注册(2)"))
        Assert.Equal("可以注册(0)", v.TopMenu1.Label2.Text)
        ClickRow(v.ListViewNF1, 2, 50)
        ' x = 50 is in the Domain column, so both parts read "b.com".
        Assert.Equal("b.com=b.com", got)
        f.Close()
    End Sub

    <Fact>
    Public Sub VirListViewVipFiltersByMenu()
        Dim f As Form = Nothing
        Dim v As Ctrls.VirListView = NewVir(True, f)
        Dim got As String = Nothing
        AddHandler v.ItemSelect, Sub(d, s) got = d & "=" & s
        v.EditListView("b.com", "3=未被注册")
        Assert.True(WaitFor(Function() v.TopMenu1.Label2.Text = "可以注册(1)"))
        ' With _SoftBuy on, Label2 narrows the view to the one matching row. x = 130 then yields
        ' its column-2 text, 2012-01-01.
        Click(v.TopMenu1.Label2, 20, 10)
        Assert.Equal(1, v.ListViewNF1.VirtualListSize)
        ClickRow(v.ListViewNF1, 0, 130)
        Assert.Equal("b.com=2012-01-01", got)
        v.EditListView("c.com", "3=未被注册")
        ' An edit matching the active filter enlarges the view without another menu click.
        Assert.True(WaitFor(Function() v.ListViewNF1.VirtualListSize = 2))
        Click(v.TopMenu1.Label3, 20, 10)
        Assert.Equal(0, v.ListViewNF1.VirtualListSize)
        Click(v.TopMenu1.Label1, 20, 10)
        Assert.Equal(3, v.ListViewNF1.VirtualListSize)
        f.Close()
    End Sub

    <Fact>
    Public Sub VirListViewSortsByColumnClick()
        Dim f As Form = Nothing
        Dim v As Ctrls.VirListView = NewVir(False, f)
        Dim got As String = Nothing
        AddHandler v.ItemSelect, Sub(d, s) got = d
        Dim lv As ListView = v.ListViewNF1
        Click(lv, 60, lv.GetItemRect(0).Top - 8)
        Assert.Equal({"a.com", "b.com", "c.com"}, Texts(lv, 1))
        Click(lv, 60, lv.GetItemRect(0).Top - 8)
        Assert.Equal({"c.com", "b.com", "a.com"}, Texts(lv, 1))
        ClickRow(lv, 2, 130)
        Assert.Equal("a.com", got)
        f.Close()
    End Sub

    <Fact>
    Public Sub SorterOrdersByColumnText()
        Dim s As New Ctrls.ListViewColumnSorter With {.SortColumn = 1}
        Dim a As New ListViewItem({"2", "a.com"}), b As New ListViewItem({"1", "b.com"})
        ' With Order still None, Compare returns 0 whatever the text.
        Assert.Equal(0, s.Compare(a, b))
        s.Order = SortOrder.Ascending
        Assert.True(s.Compare(a, b) < 0)
        s.Order = SortOrder.Descending
        Assert.True(s.Compare(a, b) > 0)
        s.SortColumn = 0
        ' Column 0 gives "2" against "1", a positive String.Compare; Descending negates it, so the
        ' result is below zero.
        Assert.True(s.Compare(a, b) < 0)
    End Sub

    <Fact>
    Public Sub MysaveJoinsCellsOneLineARow()
        Dim text As String = Nothing, title As String = Nothing
        Dim save As New DoLib.Mysave("t", New List(Of ListViewItem) From {New ListViewItem({"1", "a.com", "x"}), New ListViewItem({"2", "b.com"})})
        AddHandler save.ReSaveStr, Sub(t, s)
                                       title = t
                                       text = s
                                   End Sub
        save.SaveList()
        Assert.Equal("t", title)
        ' AppendLine ends lines with Environment.NewLine. Turning LF into CRLF and then CR CR into
        ' CR makes both LF and CRLF endings read as CRLF.
        Assert.Equal("1,a.com,x" & vbCrLf & "2,b.com" & vbCrLf, text.Replace(vbLf, vbCrLf).Replace(vbCr & vbCr, vbCr))
    End Sub

    <Fact>
    Public Sub FindListMatchesTheDomainCellOnly()
        Dim items As New List(Of ListViewItem) From {New ListViewItem({"a.com", "b.com"}), New ListViewItem({"2", "a.com"})}
        Dim got As New List(Of String)
        For Each name In {"a.com", "c.com"}
            Dim find As New DoLib.FindList(name, items, "v")
            AddHandler find.ReDoinfo, Sub(id, re) got.Add(id & re)
            find.FindKey()
        Next
        ' The first item has a.com only in cell 0, so the match is item 1, reported as index and
        ' value, "1v"; c.com matches nothing.
        Assert.Equal({"1v"}, got)
    End Sub
End Class
