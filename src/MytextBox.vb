''' <summary>
''' A bordered text box that wraps an inner TextBox, NowTb, and can show an icon at its left. DrawBg
''' paints the border and icon into BackgroundImage and sets TextLeft. ReTb then reads TextLeft to
''' place and size NowTb, so on resize DrawBg has to run first. NowTb shows DeText as a hint when it
''' loses focus while empty, and clears it again on focus. Typed text flows back into MyText through
''' _text.
''' </summary>
Public Class MytextBox
    Private MyText As String = "" '文本值
    Private DeText As String = "测试" '默认提示
    Private BorderColor As Color = Color.FromArgb(221, 221, 221) '边框颜色
    Private bIco As Image = My.Resources.MainIco '图标
    Private TextLeft As Integer = 5 'Tb到左边的距离
    Private ShowIco As Boolean = False '是否显示ico
    Private IsPassword As Boolean = False
    Public Event ChangeTxt(ByVal re As String)

#Region "属性"
    Public Property _text() As String
        Get
            Return MyText
        End Get
        Set(ByVal value As String)
            MyText = value
            ' Setting NowTb.Text raises TextChanged, which calls this setter again with the same
            ' value. That second write changes nothing, so the loop stops.
            NowTb.Text = value
        End Set
    End Property
    ''' <summary>
    ''' Shares MyText with _text, so both names read and write the same value.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Return MyText
        End Get
        Set(ByVal value As String)
            MyText = value
            NowTb.Text = value
        End Set
    End Property
    Public Property _dText() As String
        Get
            Return DeText
        End Get
        Set(ByVal value As String)
            ' A hint already on screen keeps the old text until focus next leaves an empty box.
            DeText = value
        End Set
    End Property
    Public Property _bIco() As Image
        Get
            Return bIco
        End Get
        Set(ByVal value As Image)
            bIco = value
            DrawBg()
        End Set
    End Property
    '是否显示ico
    Public Property _ShowIco() As Boolean
        Get
            Return ShowIco
        End Get
        Set(ByVal value As Boolean)
            ShowIco = value
            ' This only repaints. NowTb moves to the new TextLeft at the next resize, font change
            ' or text change.
            DrawBg()
        End Set
    End Property
    '边框颜色
    Public Property _borderColor() As Color
        Get
            Return BorderColor
        End Get
        Set(ByVal value As Color)
            BorderColor = value
            DrawBg()
        End Set
    End Property
    '是否密码
    Public Property _passWord() As Boolean
        Get
            Return IsPassword
        End Get
        Set(ByVal value As Boolean)
            IsPassword = value
            If value Then
                NowTb.PasswordChar = "*"
            Else
                NowTb.PasswordChar = ""
            End If
        End Set
    End Property
#End Region

#Region "判断获得焦点时要不要消除默认文字"
    Private Sub NowTb_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NowTb.GotFocus
        ' The check is on text, so a real entry equal to the hint is cleared too.
        If NowTb.Text = DeText Then
            NowTb.Text = ""
        End If
    End Sub

#End Region

#Region "控件加载，绘图"
    Private Sub MytextBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DrawBg()
    End Sub
    Private Sub DrawBg()
        Try
            ' A zero width or height makes this throw. The catch below then leaves the old
            ' background in place.
            Dim MyPic As New Bitmap(Me.Width, Me.Height, Imaging.PixelFormat.Format32bppArgb)
            Dim MyG As Graphics = Graphics.FromImage(MyPic)
            MyG.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
            Using p As New Pen(BorderColor)
                MyG.DrawRectangle(p, 0, 0, Me.Width - 1, Me.Height - 1)
            End Using
            Dim bIcoWidth, bIcoHeight, TbHeight As Integer
            TbHeight = Me.Height
            If ShowIco Then
                bIcoWidth = Me.bIco.Width
                bIcoHeight = Me.bIco.Height
                Dim bgRect As Rectangle = New Rectangle(0, 0, bIcoWidth, bIcoHeight)
                ' The icon is scaled into a square inset 5 px. A height of 30 gives a 20×20 icon
                ' at (5,5).
                Dim moRect As Rectangle = New Rectangle(5, 5, TbHeight - 10, TbHeight - 10)
                MyG.DrawImage(bIco, moRect, bgRect, GraphicsUnit.Pixel)
                ' The text starts just past the icon. At height 30, NowTb's left edge becomes 32.
                TextLeft = TbHeight
            Else
                TextLeft = 4
            End If

            MyG.Dispose()
            ' The previous bitmap is disposed before it is replaced, so repeated redraws do not
            ' hold on to old images.
            If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
            Me.BackgroundImage = MyPic
        Catch ex As Exception
            ex = Nothing
        End Try
    End Sub
#End Region

#Region "设置按钮的大小跟宽"
    Private Sub ReTb()
        ' Centres NowTb vertically. The division yields a Double, which is rounded to an integer:
        ' height 31 and NowTb 20 give 5.5, stored as 6.
        NowTb.Top = (Me.Height - NowTb.Height) / 2
        ' At width 200 with no icon (TextLeft 4), NowTb is 192 wide and starts at 6.
        NowTb.Width = Me.Width - Me.TextLeft - 4
        NowTb.Left = Me.TextLeft + 2
    End Sub
#End Region

#Region "失去焦点恢复默认值"
    Private Sub NowTb_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NowTb.LostFocus
        If NowTb.Text = "" Then
            NowTb.Text = DeText
        End If
    End Sub
#End Region

#Region "大小改变时重绘"
    Private Sub MytextBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        DrawBg()
        ' Must follow DrawBg, which sets the TextLeft used here.
        ReTb()
    End Sub
#End Region

#Region "字体改了要重置大小"
    Private Sub NowTb_FontChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NowTb.FontChanged
        ' A new font changes NowTb's height, so it has to be centred again.
        ReTb()
    End Sub

#End Region

#Region "当值改变时"
    Private Sub NowTb_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NowTb.TextChanged
        _text = NowTb.Text
        ReTb()
    End Sub
#End Region
End Class
