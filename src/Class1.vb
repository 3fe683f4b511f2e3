''' <summary>
''' Holds no members; both controls in this library share its namespace.
''' </summary>
Public Class Class1

End Class
