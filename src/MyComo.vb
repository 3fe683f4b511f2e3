''' <summary>
''' A drop-down picker of dot-prefixed entries, such as .COM, built from a comma-separated string.
''' AddCom fills the checked list MoDoList on load and whenever _CmList is set, then calls the
''' selection handler. That handler joins every checked item into ThisDoList and Label1. Clicks and
''' entering GroupBox1 switch the height between about 32 and MaxHi, and losing focus collapses it
''' to 33.
''' </summary>
Public Class MyComo
    ''' <summary>
    ''' Each non-empty comma-separated entry becomes one list item, with a dot put in front.
    ''' </summary>
    Private DoList As String = "COM,NET,ORG,INFO,US,RU,XXX"
    Private WhoisArr As Array = Split(DoList, ",")
    ''' <summary>
    ''' This starting ".COM" is replaced as soon as the first selection event rebuilds the result.
    ''' </summary>
    Private ThisDoList As String = ".COM"
    Private NowDoList As String = ThisDoList
    ''' <summary>
    ''' Upper bound, not count: seven entries give 6.
    ''' </summary>
    Private Dolen As Integer = UBound(WhoisArr)
    ''' <summary>
    ''' Expanded height used whenever a toggle opens the control.
    ''' </summary>
    Private MaxHi As Integer = 291
    Private MyDelegate As Threading.ThreadStart
    Private MyThread As Threading.Thread

#Region "属性"
    '选中的值
    Public Property _selDo() As String
        Get
            Return ThisDoList
        End Get
        Set(ByVal value As String)
            ' Only the stored string changes; checks in the list stay as they are, and the next
            ' selection event overwrites this value.
            ThisDoList = value
        End Set
    End Property
    '展开高度
    Public Property _MaxHi() As String
        Get
            Return MaxHi
        End Get
        Set(ByVal value As String)
            ' The string is converted to the integer height, so "300" expands to 300 px.
            MaxHi = value
        End Set
    End Property
    '显示的值
    Public Property _CmList() As String
        Get
            Return DoList
        End Get
        Set(ByVal value As String)
            ' Setting this rebuilds the list at once, dropping all checks except the first item,
            ' which becomes the selected value.
            DoList = value
            AddCom()
        End Set
    End Property
#End Region

    Private Sub Label2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' With the default MaxHi of 291, an open control collapses to 32. If MaxHi is set below
        ' 290, this branch never collapses.
        If Me.Height >= 290 Then
            Me.Height = 32
        Else
            Me.Height = MaxHi
        End If
    End Sub

    Private Sub MyComo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        AddCom()
    End Sub

#Region "添加列表"
    Private Sub AddCom()
        Dim i As Integer
        Dim ItemName As String = ""
        Try
            MoDoList.Items.Clear()
            ' The list is split again here because _CmList may have replaced DoList since
            ' construction.
            WhoisArr = Split(DoList, ",")
            Dolen = UBound(WhoisArr)
            For i = 0 To Dolen
                ' Skipping empty entries keeps "COM,,NET" or a trailing comma from adding a bare
                ' "." item.
                If WhoisArr(i) <> "" Then
                    ItemName = "." & WhoisArr(i)
                    MoDoList.Items.Add(ItemName)
                End If
            Next
            ' Checks and selects the first item by default. On an empty list the error is caught and
            ' ignored.
            MoDoList.SetItemChecked(0, True)
            ' Checking an item does not raise SelectedIndexChanged, so the handler is called
            ' directly to fill ThisDoList and Label1.
            MoDoList_SelectedIndexChanged(MoDoList, EventArgs.Empty)
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "列表事件"
    '列表 失去焦点
    Private Sub MoDoList_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoDoList.LostFocus
        ' Losing focus always collapses to the 33 px header height.
        Me.Height = 33
    End Sub

    '列表值选中事件
    Private Sub MoDoList_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoDoList.SelectedIndexChanged
        ' The result is rebuilt from every checked item, each cut to 8 characters and joined by
        ' commas. With .COM and .NET checked it is ".COM,.NET", and with .COM alone ".COM".
        ThisDoList = ""
        NowDoList = ""
        ' Any error inside the loop is skipped, and the loop moves on.
        On Error Resume Next
        Dim forItem As Integer = 0
        Do While forItem < MoDoList.CheckedItems.Count
            ' Lets pending UI messages run between items.
            Application.DoEvents()
            NowDoList &= "," & Trim(Strings.Left(MoDoList.CheckedItems.Item(forItem).ToString, 8))
            forItem += 1
        Loop
        ' Drops the leading comma. With nothing checked the result is empty.
        NowDoList = Mid(NowDoList, 2)
        Label1.Text = NowDoList
        Me.ThisDoList = NowDoList
    End Sub
#End Region
    '点击改变大小无效
    Private Sub MyComo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        ' The click threshold is 154, lower than the 290 used elsewhere, so any height from 154 up
        ' collapses.
        If Me.Height >= 154 Then
            Me.Height = 33
        Else
            Me.Height = MaxHi
        End If
    End Sub

    Private Sub Lost_Focus()
            Me.Height = 33

    End Sub
    '获得焦点事件
    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter
        If Me.Height >= 290 Then
            Me.Height = 32
        Else
            Me.Height = MaxHi
        End If
    End Sub

    Private Sub GroupBox2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox2.Enter

    End Sub

    Private Sub MyComo_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        Me.Height = 33
    End Sub

    Public Delegate Sub DelegateHandler(ByVal str As String)
End Class
