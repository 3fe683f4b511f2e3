''' <summary>
''' Sorts ListView rows by the text of the SortColumn cell, reversed for Descending; with None
''' every pair compares equal.
''' </summary>
Public Class ListViewColumnSorter
    Implements IComparer
    Public Property SortColumn As Integer = 0
    Public Property Order As SortOrder = SortOrder.None

    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
        Dim re As Integer = String.Compare(CellText(x), CellText(y))
        Select Case Order
            Case SortOrder.Ascending
                Return re
            Case SortOrder.Descending
                Return -re
            Case Else
                Return 0
        End Select
    End Function
    Private Function CellText(ByVal li As ListViewItem) As String
        If SortColumn < li.SubItems.Count Then Return li.SubItems(SortColumn).Text
        Return ""
    End Function
End Class
