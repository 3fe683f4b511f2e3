''' <summary>
''' Passes a string to MyEvent subscribers whenever StartEvent is called.
''' </summary>
Public Class MyCtrlEvents
    Public Event MyEvent(ByVal s As String)

    Public Sub StartEvent(ByVal value As String)
        RaiseEvent MyEvent(value)
    End Sub
End Class
