Namespace Global.DoLib
    ''' <summary>
    ''' One domain's details, as NewListView fills them from a row's cells.
    ''' </summary>
    Public Class DoInfo
        Public Property Dname As String
        Public Property RegTime As String
        Public Property UpTime As String
        Public Property OverTime As String
        Public Property Status As String
        Public Property DoStaStr As String
        Public Property DelTime As String
        Public Property Beian As String

        Public Sub New(ByVal dname As String)
            Me.Dname = dname
        End Sub
    End Class
End Namespace
