''' <summary>
''' VirListView's menu bar: 全部, 可以注册, 无法注册 and 保存 raise MyReturn with "ALL", "NoReg",
''' "Reg" and "Save". ValLi ("all|noreg|reg") shows those counts on the first three items.
''' </summary>
Public Class TopMenu
    Public Event MyReturn(ByVal act As String)
    Private Val As String
    Public Property ValLi As String
        Get
            Return Val
        End Get
        Set(ByVal value As String)
            Val = value
            If value Is Nothing Then Exit Property
            Dim li() As String = Split(value, "|")
            If UBound(li) < 2 Then Exit Property
            Label1.Text = "全部(" & li(0) & ")"
            Label2.Text = "可以注册(" & li(1) & ")"
            Label3.Text = "无法注册(" & li(2) & ")"
        End Set
    End Property
    Private Sub Label1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label1.Click
        RaiseEvent MyReturn("ALL")
    End Sub
    Private Sub Label2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label2.Click
        RaiseEvent MyReturn("NoReg")
    End Sub
    Private Sub Label3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label3.Click
        RaiseEvent MyReturn("Reg")
    End Sub
    Private Sub Label4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Label4.Click
        RaiseEvent MyReturn("Save")
    End Sub
End Class
