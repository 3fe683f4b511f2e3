Imports System.Drawing.Drawing2D
Imports DoLib
Imports System.Threading
Public Class VirListView
    ''' <summary>
    ''' Light grey used by WndProc to draw a 1-pixel frame around the whole control.
    ''' </summary>
    Private BorderColor As Color = Color.FromArgb(221, 221, 221)
    Private IsSel As Boolean
    Private LCS As ListViewColumnSorter
    Private SelAct As String = ""

    ''' <summary>
    ''' Raised from ListViewNF1_ItemSelect with the second column's text of the picked row and the
    ''' text of the column it asked for.
    ''' </summary>
    Public Event ItemSelect(ByVal dIni As String, ByVal str As String)


    ''' <summary>
    ''' Matches EditList's signature so NewFind_ReDoinfo can pass EditList to Me.Invoke.
    ''' </summary>
    Delegate Sub DelegateHandler(ByVal id As Integer, ByVal re As String)

    ''' <summary>
    ''' Master list of every row in the order they were added, until a column sort reorders it;
    ''' RegLi and NoRegLi hold references to the same ListViewItem objects, so an edit through any
    ''' list shows in all views.
    ''' </summary>
    Dim items As New List(Of ListViewItem)
    Dim RegLi As New List(Of ListViewItem)
    Dim NoRegLi As New List(Of ListViewItem)
    Dim SaveItems As New List(Of ListViewItem)
    Public Property ProVal As String
    Dim LiId As Integer = 2
    Dim SoftBuy As Boolean = False
    Dim CUSER As String = ""
    Dim CPASS As String = ""
    ''' <summary>
    ''' View key read by RetrieveVirtualItem, ReList, SaveLi and ListViewNF1_ItemSelect: "NoReg" and
    ''' "Reg" pick the subset lists, and any other value, including this initial "All", falls to the
    ''' Case Else branch that uses items.
    ''' </summary>
    Dim NowAct As String = "All"
    Dim NowTit As String = ""
    Public Property _LiId() As Integer
        Get
            Return LiId
        End Get
        Set(ByVal value As Integer)
            LiId = value
        End Set
    End Property
    Public Property _NowTit() As String
        Get
            Return NowTit
        End Get
        Set(ByVal value As String)
            NowTit = value
        End Set
    End Property
    Public Property _CUSER() As String
        Get
            Return CUSER
        End Get
        Set(ByVal value As String)
            CUSER = value
        End Set
    End Property
    Public Property _CPASS() As String
        Get
            Return CPASS
        End Get
        Set(ByVal value As String)
            CPASS = value
        End Set
    End Property
    Public Property _SoftBuy() As Boolean
        Get
            Return SoftBuy
        End Get
        Set(ByVal value As Boolean)
            SoftBuy = value
        End Set
    End Property
    ''' <summary>
    ''' Current row as raw fields: index 0 becomes the item text, and indexes 1 and up become
    ''' subitems through ArrLi.
    ''' </summary>
    Dim _Wi As String() = New String() {}
    Public Property WiList() As Array
        Get
            Return _Wi
        End Get
        Set(ByVal value As Array)
            ' The Try also absorbs a failure in AddNewListViewItems, such as an empty array where
            ' _Wi(0) does not exist, so the row is then simply not added.
            Try
                _Wi = value
                AddNewListViewItems()
            Catch ex As Exception

            End Try
        End Set
    End Property
    Protected Overrides Sub WndProc(ByRef m As Message)
        Try
            MyBase.WndProc(m)
            ' Runs after the base handler has painted, so the frame is drawn over the list's own
            ' painting; the height and width are reduced by one so the right and bottom edges stay
            ' inside the control.
            If m.Msg = 15 Then
                Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
                Using p As New Pen(Me.BorderColor, 1)
                    g.DrawRectangle(p, Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.Width - 1, Me.Height - 1)
                End Using
                g.Dispose()
            End If
        Catch ex As Exception

        End Try
    End Sub
    Private Sub VirListView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With ListViewNF1
            .BorderStyle = BorderStyle.None
            ' The 1-pixel margins and the 30-pixel top offset (Height - 31 is 30 above plus 1
            ' below) keep the inner list from covering the border drawn in WndProc.
            .Left = 1

            .Top = 30
            .Width = Width - 2
            .Height = Height - 31
            .GridLines = True
            .View = View.Details
            .Scrollable = True
            .Anchor = (AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right)
            .MultiSelect = False

            .HeaderStyle = ColumnHeaderStyle.Clickable
            .Visible = True
        End With
        LCS = New ListViewColumnSorter
        ListViewNF1.ListViewItemSorter = LCS
    End Sub

    Public Sub Clear()
        items.Clear()
        RegLi.Clear()
        NoRegLi.Clear()
        ListViewNF1.Items.Clear()
    End Sub
    ''' <summary>
    ''' Input is "|"-separated columns, each "title" or "title,width"; for example "Name,120|State"
    ''' adds Name at 120 pixels and State at the default width, and a non-numeric width makes CInt
    ''' throw.
    ''' </summary>
    Public Sub AddTit(ByVal str As String)
        Dim li() As String = Split(str, "|")
        For i As Integer = 0 To UBound(li, 1)
            Dim myStr As String = li(i)
            Dim myCol() As String = Split(myStr, ",")
            If UBound(myCol, 1) >= 1 Then
                ListViewNF1.Columns.Add(myCol(0), CInt(myCol(1)))
            Else
                ListViewNF1.Columns.Add(myStr)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Appends the row to items only; it joins RegLi or NoRegLi later, when EditList classifies it.
    ''' The virtual size is then reset from the list behind the current view, so in a subset view
    ''' the new row is not shown yet.
    ''' </summary>
    Public Sub AddNewListViewItems()
        Dim li1 As String()
        Dim li As New ListViewItem(_Wi(0))
        li1 = CType(ArrLi(), String())
        li.SubItems.AddRange(li1)
        items.Add(li)
        ListViewNF1.VirtualMode = True
        Select Case NowAct
            Case "ALL"
                ListViewNF1.VirtualListSize = items.Count
            Case "NoReg"
                ListViewNF1.VirtualListSize = (NoRegLi.Count)
            Case "Reg"
                ListViewNF1.VirtualListSize = (RegLi.Count)
            Case Else
                ListViewNF1.VirtualListSize = (items.Count)
        End Select
    End Sub
    Public Sub EditListView(ByVal name As String, ByVal val As String)
        Try

            ' FindList searches items on its own thread; its ReDoinfo result comes back through
            ' NewFind_ReDoinfo, which hands it to EditList.
            Dim NewFind As New FindList(name, items, val)
            AddHandler NewFind.ReDoinfo, AddressOf NewFind_ReDoinfo
            Dim t As New Thread(AddressOf NewFind.FindKey)
            t.Start()
        Catch ex As Exception

        End Try
       
    End Sub
    Private Sub NewFind_ReDoinfo(ByVal id As Integer, re As String)
        Dim myDele As New DelegateHandler(AddressOf EditList)
        ' Invoke is synchronous, so whichever thread raises ReDoinfo waits until EditList has
        ' finished on the control's thread.
        Me.Invoke(myDele, id, re)
    End Sub
    Private Sub EditList(ByVal id As Integer, ByVal IdVal As String)
        Try
            ' IdVal is "column=value" pairs separated by commas; for example "2=ok,3=x" sets
            ' SubItems(2) to "ok" and SubItems(3) to "x". A pair with no "=" throws when li3(1) is
            ' read, and the Catch then skips the remaining pairs and the reclassification below.
            Dim li() As String = Split(IdVal, ",")
            For j As Integer = 0 To UBound(li, 1)
                Dim ColId As Integer
                Dim tStr As String = li(j)
                Dim li3() As String = Split(tStr, "=")
                Dim ColVal As String
                For i As Integer = 0 To UBound(li3, 1)
                    ColId = li3(0)
                    ColVal = li3(1)
                    items(id).SubItems(ColId).Text = ColVal
                Next
            Next


            ReWidth(items(id))
           
            ' InStr returns the 1-based position of the marker, or 0 if it is absent, so any match
            ' counts as True. Removing before adding keeps an item at most once in each list,
            ' moves it to that list's end, and takes it out of the other list.
            If InStr(IdVal, "未被注册") Then
                NoRegLi.Remove(items(id))
                NoRegLi.Add(items(id))
                RegLi.Remove(items(id))
            Else
                RegLi.Remove(items(id))
                RegLi.Add(items(id))
                NoRegLi.Remove(items(id))
            End If
            ' Counts go out as "total|not-registered|registered", for example "10|3|5".
            TopMenu1.ValLi = items.Count & "|" & NoRegLi.Count & "|" & RegLi.Count
            ReList()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Gp_Dprice(ByVal re As String)

    End Sub
    Private Sub listView_RetrieveVirtualItem(ByVal sender As Object, _
        ByVal e As RetrieveVirtualItemEventArgs) _
            Handles ListViewNF1.RetrieveVirtualItem

        Try
            ' The virtual list only asks for indexes below VirtualListSize, which ReList and
            ' TopMenu1_MyReturn set from this same list. When the list is empty, e.Item is left
            ' unset.
            Select Case NowAct
                Case "ALL"
                    If items Is Nothing Then Return
                    If items.Count = 0 Then Return
                    e.Item = items(e.ItemIndex)

                Case "NoReg"
                    If NoRegLi Is Nothing Then Return
                    If NoRegLi.Count = 0 Then Return
                    e.Item = NoRegLi(e.ItemIndex)
                Case "Reg"
                    If RegLi Is Nothing Then Return
                    If RegLi.Count = 0 Then Return
                    e.Item = RegLi(e.ItemIndex)
                Case Else
                    If items Is Nothing Then Return
                    If items.Count = 0 Then Return
                    e.Item = items(e.ItemIndex)
            End Select
        Catch ex As Exception

        End Try
        
    End Sub

    Private Sub SetInfoTypeCount()

    End Sub
    Private Function ArrLi()
        ' Slot 0 is never filled, so for _Wi = {"a","b","c"} the result is {Nothing,"b","c"}, and
        ' after AddRange in AddNewListViewItems _Wi(i) ends up at SubItems(i + 1). A one-element
        ' _Wi gives an empty array.
        Dim li1 As String() = New String() {}
        For i As Integer = 1 To UBound(_Wi, 1)
            ReDim Preserve li1(i)
            li1(i) = _Wi(i).ToString
        Next
        Return li1
    End Function
    Public Function GetAllListViewItems() As List(Of ListViewItem)
        '返回所有  ListViewItem
        Return items
    End Function
    ''' <summary>
    ''' Columns only grow, to the measured text width plus 20 pixels of padding, and never shrink.
    ''' An item with fewer subitems than there are columns throws, and the Catch stops the loop at
    ''' that column.
    ''' </summary>
    Private Sub ReWidth(ByVal li As ListViewItem)
        Try
            For Each n As ColumnHeader In ListViewNF1.Columns
                If n.Width < StrWidth(li.SubItems(n.Index).Text) Then
                    n.Width = StrWidth(li.SubItems(n.Index).Text) + 20
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Function StrWidth(ByVal str As String) As Integer
        Try
            Dim gp As Graphics
            ' The scratch bitmap exists only to get a Graphics object for measuring. The Single
            ' width is converted to Integer by rounding, and 0 is returned if anything fails.
            Dim bp As New Bitmap(200, 20)
            gp = Graphics.FromImage(bp)
            Dim myFont As New Font("", Me.Font.Size)
            Dim myF As SizeF = gp.MeasureString(str, myFont)
            Dim textWidth As Integer = myF.Width
            gp.Dispose() : myFont.Dispose() : bp.Dispose()
            Return textWidth
        Catch e As Exception
            Return 0
        End Try
    End Function
    Private Sub ListViewNF1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewNF1.SelectedIndexChanged

    End Sub

    Private Sub TopMenu1_Load(sender As Object, e As EventArgs) Handles TopMenu1.Load

    End Sub
    Private Sub TopMenu1_MyReturn(ByVal act As String) Handles TopMenu1.MyReturn
        ' "Save" leaves the current view unchanged so that SaveLi exports what is on screen; every
        ' other action becomes the new view key.
        If act <> "Save" Then NowAct = act
        Select Case act
            Case "ALL"
                ListViewNF1.VirtualListSize = items.Count
            Case "NoReg"
                ' Without SoftBuy the view falls back to "All" and VirtualListSize keeps its old
                ' value. OK opens the upgrade page in the default browser.
                If SoftBuy = False Then
                    NowAct = "All"
                    If MsgBox("非VIP用户无法查看分类列表，感谢您的支持" & vbCrLf & "是否立即升级成VIP用户", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                        Process.Start("http://www.vipshop.example/com/action.asp?action=checkuser&userid=" & CUSER & "&password=" & CPASS & "&url=../user/Vipup.asp")
                    End If
                Else
                    ListViewNF1.VirtualListSize = (NoRegLi.Count)
                End If

            Case "Reg"
                If SoftBuy = False Then
                    NowAct = "All"
                    If MsgBox("非VIP用户无法查看分类列表，感谢您的支持" & vbCrLf & "是否立即升级成VIP用户", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                        Process.Start("http://www.vipshop.example/com/action.asp?action=checkuser&userid=" & CUSER & "&password=" & CPASS & "&url=../user/Vipup.asp")
                    End If
                Else
                    ListViewNF1.VirtualListSize = (RegLi.Count)
                End If
            Case "Save"
                SaveLi(NowTit)
            Case Else
                ListViewNF1.VirtualListSize = items.Count
        End Select
    End Sub
    Private Sub ReList()
        Select Case NowAct
            Case "NoReg"
                ListViewNF1.VirtualListSize = (NoRegLi.Count)
            Case "Reg"
                ListViewNF1.VirtualListSize = (RegLi.Count)
            Case Else
                ListViewNF1.VirtualListSize = items.Count
        End Select
    End Sub
    Private Sub SaveLi(ByVal tit As String)
        ' Without SoftBuy nothing is saved: OK only opens the upgrade page and Cancel returns.
        If SoftBuy = False Then
            If MsgBox("非VIP用户无法保存数据，请支持正版软件，请支持青木工作室,是否立即升级成VIP用户", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                Process.Start("http://www.vipshop.example/com/action.asp?action=checkuser&userid=" & CUSER & "&password=" & CPASS & "&url=../user/Vipup.asp")
            Else
                Exit Sub
            End If
        Else
            Try
                Dim tStr As String = "全部"
                Select Case NowAct
                    Case "ALL"
                        ' Assigns a reference to the list rather than a copy, so SaveItems is the
                        ' same List object as the view's list.
                        SaveItems = items
                        tStr = "全部"
                    Case "NoReg"
                        SaveItems = NoRegLi
                        tStr = "可以注册"
                    Case "Reg"
                        SaveItems = RegLi
                        tStr = "无法注册"
                    Case Else
                        SaveItems = items
                End Select
                ' The file title is the caller's title plus the view label. Mysave works on its
                ' own thread, and its ReSaveStr result reaches NowSave through Save_ReSaveStr.
                Dim Save As New DoLib.Mysave((tit & "-" & tStr), SaveItems)
                AddHandler Save.ReSaveStr, AddressOf Save_ReSaveStr
                Dim thread1 As New Thread(AddressOf Save.SaveList)
                thread1.Start()
            Catch ex As Exception

            End Try
        End If

    End Sub
    Delegate Sub sHandler(ByVal tit As String, ByVal Con As String)

    Private Sub Save_ReSaveStr(ByVal t As String, c As String)
        Dim myDele As New sHandler(AddressOf NowSave)
        ' Me.Invoke makes the file dialog in NowSave open on the control's thread.
        Me.Invoke(myDele, t, c)
    End Sub
    Private Sub NowSave(ByVal tit As String, AllStr As String)
        Dim saveF As New SaveFileDialog
        saveF.InitialDirectory = Application.StartupPath
        saveF.Filter = "csv files (*.csv)|*.csv"
        saveF.RestoreDirectory = True
        saveF.Title = tit & " 保存为："
        saveF.DefaultExt = ".csv"
        ' Dots are removed so the title is not read as an extension; for example "a.b-x" is
        ' offered as "ab-x.csv". Cancelling the dialog writes nothing.
        saveF.FileName = tit.Replace(".", "")
        If saveF.ShowDialog = Windows.Forms.DialogResult.OK Then
            Dim myStream As System.IO.Stream
            myStream = saveF.OpenFile()
            ' StreamWriter writes the whole CSV text in its default UTF-8 encoding and closes with
            ' sw.Close().
            Dim sw As New System.IO.StreamWriter(myStream)
            sw.Write(AllStr)
            sw.Close()
            myStream.Close()
        Else
            Exit Sub
        End If
    End Sub

    Private Sub ListViewNF1_ColumnClick(sender As Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles ListViewNF1.ColumnClick
        Try
            ' Clicking the same column again flips the direction, and clicking a different column
            ' starts that column ascending.
            If e.Column = LCS.SortColumn Then
                ' Reverse the current sort direction for this column.
                If (LCS.Order = SortOrder.Ascending) Then
                    LCS.Order = SortOrder.Descending
                Else
                    LCS.Order = SortOrder.Ascending
                End If
            Else
                ' Set the column number that is to be sorted; default to ascending.
                LCS.SortColumn = e.Column
                LCS.Order = SortOrder.Ascending
            End If

            ' A virtual list cannot sort itself: sort the rows it reads, then repaint them.
            items.Sort(AddressOf LCS.Compare)
            ' All three lists are sorted, not just the visible one, so switching views keeps the
            ' same order.
            NoRegLi.Sort(AddressOf LCS.Compare)
            RegLi.Sort(AddressOf LCS.Compare)
            ListViewNF1.Invalidate()
        Catch ex As Exception
            Exit Sub
        End Try
        
    End Sub

    Private Sub ListViewNF1_ItemSelect(ByVal id As Integer, ByVal str As String) Handles ListViewNF1.ItemSelect
        Try
            Dim dIni As String
            Dim re As String
            Dim nowList As New List(Of ListViewItem)
            ' id is a row index within the current view, so it must be looked up in that view's
            ' list; an index out of range or a non-numeric str throws, and the Catch then raises
            ' no event.
            Select Case NowAct
                Case "ALL"
                    nowList = items
                Case "NoReg"
                    nowList = NoRegLi
                Case "Reg"
                    nowList = RegLi
                Case Else
                    nowList = items
            End Select
           
            dIni = nowList(id).SubItems(1).Text
            re = nowList(id).SubItems(CInt(str)).Text
            RaiseEvent ItemSelect(dIni, re)
        Catch ex As Exception
            Exit Sub
        End Try
        
    End Sub
    
    Private Sub ReAct_RunOver(t As Integer)
        ' Resets SelAct to empty when called with a completion code, which is not used here.
        SelAct = ""
    End Sub
End Class
