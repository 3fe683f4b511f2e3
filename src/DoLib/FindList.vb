Namespace Global.DoLib
    ''' <summary>
    ''' FindKey looks for the row whose cell 1 (the domain) equals the name and raises ReDoinfo
    ''' with that row's index and the value it was given. No such row raises nothing.
    ''' </summary>
    Public Class FindList
        Private Name As String
        Private Items As List(Of ListViewItem)
        Private Val As String
        Public Event ReDoinfo(ByVal id As Integer, ByVal re As String)

        Public Sub New(ByVal name As String, ByVal items As List(Of ListViewItem), ByVal val As String)
            Me.Name = name
            Me.Items = items
            Me.Val = val
        End Sub

        Public Sub FindKey()
            For i As Integer = 0 To Items.Count - 1
                If Items(i).SubItems.Count > 1 AndAlso Items(i).SubItems(1).Text = Name Then
                    RaiseEvent ReDoinfo(i, Val)
                    Exit Sub
                End If
            Next
        End Sub
    End Class
End Namespace
