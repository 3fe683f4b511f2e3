Namespace Global.DoLib
    ''' <summary>
    ''' Run waits the given milliseconds on its thread, then raises RunOver with them.
    ''' </summary>
    Public Class Sleep
        Private Ms As Integer
        Public Event RunOver(ByVal t As Integer)

        Public Sub New(ByVal ms As Integer)
            Me.Ms = ms
        End Sub

        Public Sub Run()
            Threading.Thread.Sleep(Ms)
            RaiseEvent RunOver(Ms)
        End Sub
    End Class
End Namespace
