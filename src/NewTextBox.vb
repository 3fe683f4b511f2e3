' A text box with a flat grey one-pixel border drawn as a background bitmap that is rebuilt on
' every resize. The inner TextBox sits 5 px inside the border. Its text is mirrored in MyText, and
' its focus changes are passed on through GetFous.
Imports System.Drawing.Drawing2D

Public Class NewTextBox
    ''' <summary>
    ''' Mirror of the inner TextBox text, kept current by TextChanged.
    ''' </summary>
    Private MyText As String = ""
    Public Event GetFous(got As Boolean)
    Public Property _text As String
        Get
            Return MyText
        End Get
        Set(Value As String)
            MyText = Value
            TextBox1.Text = Value

        End Set
    End Property
    ''' <summary>
    ''' The 5 px inset on each side keeps the inner box clear of the border drawn by DrawBg.
    ''' </summary>
    Private Sub NewTextBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        DrawBg()
        TextBox1.Top = 5
        TextBox1.Width = Width - 10
        TextBox1.Height = Height - 10
        TextBox1.Left = 5
    End Sub
    Private Sub DrawBg()
        '创建一个bmp，并用QualityMode.High模式绘制
        Try
            ' A zero width or height makes the Bitmap constructor throw. The catch then leaves the
            ' previous background in place.
            Dim bmp As Bitmap = New Bitmap(Me.Width, Me.Height, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim gh = Graphics.FromImage(bmp)
            gh.SmoothingMode = SmoothingMode.HighQuality
            Using p As New Pen(Color.FromArgb(221, 221, 221))
                gh.DrawRectangle(p, 0, 0, Width - 1, Height - 1)
            End Using
            gh.Dispose()
            ' The old bitmap is disposed before it is replaced, because a new one is created on
            ' every resize.
            If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
            Me.BackgroundImage = bmp
        Catch ex As Exception
            ex = Nothing
        End Try

    End Sub
    Private Sub NewTextBox_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        DrawBg()
    End Sub
    Private Sub TextBox1_GotFocus(sender As Object, e As EventArgs) Handles TextBox1.GotFocus
        RaiseEvent GetFous(True)
    End Sub
    Private Sub TextBox1_LostFocus(sender As Object, e As EventArgs) Handles TextBox1.LostFocus
        RaiseEvent GetFous(False)
    End Sub


    ''' <summary>
    ''' Routing through the property updates MyText and writes the same text back to TextBox1.
    ''' </summary>
    Private Sub TextBox1_TextChanged(sender As Object, e As EventArgs) Handles TextBox1.TextChanged
        _text = TextBox1.Text
    End Sub
End Class
