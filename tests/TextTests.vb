''' <summary>
''' These tests drive the text and picker controls through a hosted form, using clicks on a second
''' text box to move focus away and back. They check placeholder swapping, typed text, password
''' masking, focus events, suffix lists with their checked selection, and the split line's drawing.
''' </summary>
Public Class TextTests
    <Fact>
    Public Sub MytextBoxPlaceholderTypingAndPassword()
        Dim t As New Ctrls.MytextBox With {.Size = New Size(150, 30), ._dText = "提示"}
        Dim f As Form = Host(t)
        Dim other As New TextBox With {.Location = New Point(10, 60)}
        f.Controls.Add(other)
        ' Leaving the empty box brings the placeholder back into NowTb; focusing it again clears
        ' it.
        Click(t, 50, 15)
        Click(other, 5, 5)
        Assert.Equal("提示", t.NowTb.Text)
        Click(t, 50, 15)
        Assert.Equal("", t.NowTb.Text)
        Xdo("type abc")
        ' Typed text shows in both _text and Text.
        Assert.Equal("abc", t._text)
        Assert.Equal("abc", t.Text)
        t._passWord = True
        Assert.Equal("*"c, t.NowTb.PasswordChar)
        f.Close()
    End Sub

    <Fact>
    Public Sub NewTextBoxFollowsTypingAndFocus()
        Dim t As New Ctrls.NewTextBox
        Dim fous As New List(Of Boolean)
        AddHandler t.GetFous, Sub(got) fous.Add(got)
        Dim f As Form = Host(t)
        Dim other As New TextBox With {.Location = New Point(10, 100)}
        f.Controls.Add(other)
        Click(other, 5, 5)
        fous.Clear()
        Click(t, 50, 20)
        Xdo("type xy")
        Assert.Equal("xy", t._text)
        Click(other, 5, 5)
        Assert.Equal({True, False}, fous.ToArray)
        f.Close()
    End Sub

    <Fact>
    Public Sub MyComoListsSuffixesAndCollectsChecks()
        Dim c As New Ctrls.MyComo With {._CmList = "COM,,NET"}
        Dim f As Form = Host(c)
        ' Empty entries are dropped and each suffix gets a leading dot; the first entry starts
        ' checked.
        Assert.Equal({".COM", ".NET"}, c.MoDoList.Items.Cast(Of String).ToArray)
        Assert.True(c.MoDoList.GetItemChecked(0))
        Click(c, 100, 15)
        ' Clicking the header opens the list to a height of 291.
        Assert.Equal(291, c.Height)
        Dim r As Rectangle = c.MoDoList.GetItemRectangle(1)
        Click(c.MoDoList, r.Left + 30, r.Top + r.Height \ 2)
        Assert.True(c.MoDoList.GetItemChecked(1))
        Assert.Equal(".COM,.NET", c._selDo)
        c._CmList = "ORG,NET"
        ' A new _CmList resets the selection to its first suffix, also shown on Label1.
        Assert.Equal({".ORG", ".ORG"}, {c._selDo, c.Label1.Text})
        f.Close()
    End Sub

    <Fact>
    Public Sub SplitLineDrawsTitleOverStripAndSetsTopMost()
        Dim s As New Ctrls.SplitLine With {.Size = New Size(200, 30), .Text = "标题"}
        Dim f As Form = Host(s)
        ' Hosting a SplitLine leaves the host form TopMost.
        Assert.True(f.TopMost)
        Assert.Equal(&HC8C8C8, Px(s, 100, 28))
        Assert.True(Inked(s, New Rectangle(0, 0, 170, 26)))
        f.Close()
    End Sub
End Class
