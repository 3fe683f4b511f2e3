''' <summary>
''' These tests check MD5Y against the well-known MD5 of "abc". Length 32 gives the whole hex
''' digest, 16 its middle sixteen characters, and another length the whole. NowToStr gives 18 digits
''' that start with the current time.
''' </summary>
Public Class ModuleTests
    <Fact>
    Public Sub MD5YGivesWholeOrMiddleHash()
        Assert.Equal("900150983cd24fb0d6963f7d28e17f72", Ctrls.MD5Y("abc", 32))
        Assert.Equal("3cd24fb0d6963f7d", Ctrls.MD5Y("abc", 16))
        Assert.Equal(Ctrls.MD5Y("abc", 32), Ctrls.MD5Y("abc", 8))
    End Sub

    <Fact>
    Public Sub NowToStrIsTimestampDigits()
        Dim s As String = Ctrls.NowToStr()
        Assert.Matches("^\d{18}$", s)
        Dim t As Date = Date.ParseExact(s.Substring(0, 14), "yyyyMMddHHmmss", Nothing)
        Assert.InRange((Now - t).TotalSeconds, -1, 5)
    End Sub
End Class
