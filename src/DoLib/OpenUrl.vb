Namespace Global.DoLib
    ''' <summary>
    ''' OpenUrl opens the url in the default browser. It runs on its own thread, so an error is
    ''' swallowed rather than ending the program.
    ''' </summary>
    Public Class OpenUrl
        Private Url As String

        Public Sub New(ByVal url As String)
            Me.Url = url
        End Sub

        Public Sub OpenUrl()
            Try
                Process.Start(Url)
            Catch ex As Exception
            End Try
        End Sub
    End Class
End Namespace
