Namespace Global.DoLib
    ''' <summary>
    ''' WriteFile appends the text to the file; it is queued as a WaitCallback by MyDebug.
    ''' </summary>
    Public Class Text
        Private File As String
        Private Str As String

        Public Sub New(ByVal file As String, ByVal str As String)
            Me.File = file
            Me.Str = str
        End Sub

        Public Sub WriteFile(ByVal state As Object)
            IO.File.AppendAllText(File, Str)
        End Sub
    End Class
End Namespace
