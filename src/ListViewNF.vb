''' <summary>
''' Double-buffered ListView. WiList adds one row from an array, ItemSelect tells which row and
''' column a click landed on, and SaveToCsv writes the rows to a file the user picks.
''' </summary>
Public Class ListViewNF
    Inherits ListView
    Public Event ItemSelect(ByVal id As Integer, ByVal str As String)
    Private Wi As Array = New String() {}

    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        container.Add(Me)
        Me.DoubleBuffered = True
    End Sub
    ''' <summary>
    ''' Element 0 is the row's text and the rest its cells; an empty array adds nothing.
    ''' </summary>
    Public Property WiList As Array
        Get
            Return Wi
        End Get
        Set(ByVal value As Array)
            Wi = value
            If value.Length = 0 Then Exit Property
            Dim li As New ListViewItem(CStr(value(0)))
            For i As Integer = 1 To UBound(value)
                li.SubItems.Add(CStr(value(i)))
            Next
            Items.Add(li)
        End Set
    End Property
    Private Sub ListViewNF_MouseClick(ByVal sender As Object, ByVal e As MouseEventArgs) Handles Me.MouseClick
        Dim ht As ListViewHitTestInfo = HitTest(e.Location)
        If ht.Item Is Nothing OrElse ht.SubItem Is Nothing Then Exit Sub
        RaiseEvent ItemSelect(ht.Item.Index, ht.Item.SubItems.IndexOf(ht.SubItem).ToString)
    End Sub
    Public Sub SaveToCsv(ByVal tit As String)
        Dim Save As New DoLib.Mysave(tit, Items.Cast(Of ListViewItem).ToList)
        AddHandler Save.ReSaveStr, AddressOf SaveFile
        Save.SaveList()
    End Sub
    Private Sub SaveFile(ByVal tit As String, ByVal str As String)
        Dim saveF As New SaveFileDialog
        saveF.Filter = "csv files (*.csv)|*.csv"
        saveF.Title = tit & " 保存为："
        saveF.DefaultExt = ".csv"
        If saveF.ShowDialog = DialogResult.OK Then IO.File.WriteAllText(saveF.FileName, str)
    End Sub
End Class
