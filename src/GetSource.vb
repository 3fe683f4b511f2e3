''' <summary>
''' GetAll fetches the url by HTTP GET on its thread and raises MyEvents with the body, or with ""
''' when the request fails.
''' </summary>
Public Class GetSource
    Private Url As String
    Public Event MyEvents(ByVal re As String)

    Public Sub New(ByVal url As String)
        Me.Url = url
    End Sub

    Public Sub GetAll()
        Dim re As String = ""
        Try
            Dim wc As New Net.WebClient
            wc.Encoding = System.Text.Encoding.UTF8
            re = wc.DownloadString(Url)
        Catch ex As Exception
        End Try
        RaiseEvent MyEvents(re)
    End Sub
End Class
