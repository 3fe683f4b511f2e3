''' <summary>
''' These tests drive each button-like control through a hosted form with real pointer input,
''' checking drawn colours, raised events and changes of size or visibility. Each test builds the
''' control, hosts it, acts, asserts and closes the form. newBtn goes idle, pressed, released while
''' hovered, and back to idle once the pointer moves away.
''' </summary>
Public Class ButtonTests
    <Fact>
    Public Sub NewBtnDrawsSkinStatesAndDefaultCaption()
        ' An empty caption falls back to the default caption asserted next.
        Dim b As New Ctrls.newBtn With {.Size = New Size(100, 40), ._MyLabelT = ""}
        Dim f As Form = Host(b)
        Assert.Equal("按钮", b._MyLabelT)
        Assert.Equal(&HE8E8E8, Px(b, 50, 2))
        Assert.Equal(&H808080, Px(b, 20, 20))
        Assert.True(Inked(b, New Rectangle(31, 6, 57, 28)))
        MoveTo(b, 50, 20)
        Xdo("mousedown 1")
        Assert.Equal(&HA8C8E8, Px(b, 50, 2))
        Xdo("mouseup 1")
        Assert.Equal(&HD0E4F8, Px(b, 50, 2))
        MoveTo(f, 300, 200)
        Assert.Equal(&HE8E8E8, Px(b, 50, 2))
        f.Close()
    End Sub

    <Fact>
    Public Sub CmLiRaisesLabelAndDrawsCheckHalves()
        Dim c As New Ctrls.CmLi With {._MyLabelT = "甲"}
        Dim got As String = Nothing
        AddHandler c.MyEvents, Sub(re) got = re
        Dim f As Form = Host(c)
        Click(c, 75, 15)
        Assert.Equal("甲", got)
        c._ischeck = True
        Assert.Equal(&HD8D8D8, Px(c, 12, 15))
        c._CheckEd = True
        Assert.Equal(&H3080D0, Px(c, 12, 15))
        f.Close()
    End Sub

    <Fact>
    Public Sub ComBoxOpensClosesAndChooses()
        Dim cb As New Ctrls.ComBox With {._StrList = "a,b,c"}
        Dim got As String = Nothing
        AddHandler cb.MyEvents, Sub(re) got = re
        Dim f As Form = Host(cb)
        Assert.Equal(3, cb.Controls.OfType(Of Ctrls.CmLi).Count)
        Assert.Equal(32, cb.Height)
        Click(cb, 75, 10)
        ' Opening with three entries grows the box from 32 to 129; a second click closes it back
        ' to 32.
        Assert.Equal(129, cb.Height)
        Click(cb, 75, 10)
        Assert.Equal(32, cb.Height)
        Click(cb, 75, 10)
        ' y = 32 + 32 + 16 = 80 is the middle of the second entry under the header. It picks "b",
        ' which becomes the caption and closes the list.
        Click(cb, 75, 32 + 32 + 16)
        Assert.Equal("b", got)
        Assert.Equal("b", cb._MyLabelT)
        Assert.Equal(32, cb.Height)
        f.Close()
    End Sub

    <Fact>
    Public Sub MenuLIShowsItsFormAndHidesTheHost()
        Dim second As New Form With {.Name = "Second"}
        Dim m As New Ctrls.MenuLI With {._Login = True, ._ShowFrm = second}
        Dim f As Form = Host(m)
        m._IsSel = True
        Assert.Equal(&H606060, Px(m, m.Width - 4, m.Height \ 2))
        m._IsSel = False
        Assert.Equal(&HF0F0F0, Px(m, m.Width - 4, m.Height \ 2))
        ' The click shows _ShowFrm and hides the hosting form; the second form is closed first.
        Click(m, 100, 25)
        Assert.True(second.Visible)
        Assert.False(f.Visible)
        second.Close()
        f.Close()
    End Sub
End Class
