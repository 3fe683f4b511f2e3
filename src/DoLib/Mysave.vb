Namespace Global.DoLib
    ''' <summary>
    ''' SaveList builds the CSV text of the rows, one line a row with its cells joined by commas,
    ''' and raises ReSaveStr with the title and that text.
    ''' </summary>
    Public Class Mysave
        Private Tit As String
        Private Items As List(Of ListViewItem)
        Public Event ReSaveStr(ByVal tit As String, ByVal str As String)

        Public Sub New(ByVal tit As String, ByVal items As List(Of ListViewItem))
            Me.Tit = tit
            Me.Items = items
        End Sub

        Public Sub SaveList()
            Dim sb As New System.Text.StringBuilder
            For Each li As ListViewItem In Items
                Dim cells As New List(Of String)
                For Each si As ListViewItem.ListViewSubItem In li.SubItems
                    cells.Add(si.Text)
                Next
                sb.AppendLine(String.Join(",", cells))
            Next
            RaiseEvent ReSaveStr(Tit, sb.ToString)
        End Sub
    End Class
End Namespace
