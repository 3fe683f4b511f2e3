''' <summary>
''' Mono's WebBrowser raises no NewWindow, so the handler is called with a sender whose
''' Document.ActiveElement is the clicked link.
''' </summary>
Public Class WebBoxTests
    Private Shared Function NewWindow(ByVal w As Ctrls.WebBox, ByVal href As String) As Boolean
        Dim doc As New Xml.XmlDocument
        doc.LoadXml("<a href='" & href & "'/>")
        Dim e As New ComponentModel.CancelEventArgs
        Dim handler = GetType(Ctrls.WebBox).GetMethod("WebBrowser1_NewWindow", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        handler.Invoke(w, {New With {.Document = New With {.ActiveElement = doc.DocumentElement}}, e})
        Return e.Cancel
    End Function

    <Fact>
    Public Sub NewWindowLinksGoToWebActAndNeverOpenTheBrowsersWindow()
        Dim w As New Ctrls.WebBox
        Dim got As New List(Of String)
        AddHandler w.WebAct, Sub(re) got.Add(re)
        Assert.True(NewWindow(w, "http://ShowAct=Open"))
        w._NewWindow = False
        Assert.True(NewWindow(w, "http://Host/Page?Id=A"))
        Assert.Equal({"open", "http://Host/Page?Id=A"}, got)
    End Sub
End Class
