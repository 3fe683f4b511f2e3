''' <summary>
''' Holds no members; the library's controls share its namespace.
''' </summary>
Public Class Class1

End Class
