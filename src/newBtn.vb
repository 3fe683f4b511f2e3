' Paints a custom button as one background image. Fixed slices of the buttonUI resource are
' stretched to the control size, then the icon and a centred label are drawn on top. Mouse
' handlers set PicArea to choose the state row and redraw. Load, resize and both property setters
' also redraw.
Imports System.Drawing.Drawing2D

Public Class newBtn
#Region "字段定义"
    ''' <summary>
    ''' Index of the buttonUI state row that DrawLabel copies from.
    ''' </summary>
    Dim PicArea As Integer = 0
    Dim ThDraw As System.Threading.Thread
    Private bIco As Image = My.Resources.MainIco
    Dim MyLabelT As String = "我的按钮"
#End Region
#Region "事件定义"
    Public Property _bIco() As Image
        Get
            Return bIco
        End Get
        Set(ByVal value As Image)
            bIco = value
            ' Each setter redraws at once, so changes appear without a resize.
            DrawLabel()
        End Set
    End Property
    Public Property _MyLabelT() As String
        Get
            Return MyLabelT
        End Get
        Set(ByVal value As String)
            MyLabelT = value
            DrawLabel()
        End Set
    End Property
#End Region
#Region "绘图标"
    Private Sub newBtn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DrawLabel()
    End Sub
#End Region
#Region "绘制标签"
    Private Sub DrawLabel()
        Try
            ' The sheet is fetched on every draw and disposed at the end.
            Dim bg As Image = My.Resources.buttonUI
            Dim w, h As Integer
            w = Me.Width
            h = Me.Height
            Dim MyPic As New Bitmap(w, h, Imaging.PixelFormat.Format32bppArgb)
            Dim MyG As Graphics = Graphics.FromImage(MyPic)
            ' PicArea picks a state row in buttonUI. Each row is 36 px tall (6 top, 24 middle, 6
            ' bottom). 0 is normal, 1 is hover or released, 2 is pressed, so pressed reads rows
            ' starting at y 72.
            Dim TopT As Integer = PicArea * 36
            ' Corner slices are copied at their source size, 6×6, with no stretching.
            Dim bgRect As New Rectangle(0, TopT, 6, 6)
            Dim moRect As New Rectangle(0, 0, 6, 6)
            MyG.DrawImage(bg, moRect, bgRect, GraphicsUnit.Pixel)
            '
            bgRect = New Rectangle(6, TopT, 150, 6)
            ' The top edge's 150 source pixels are stretched to w-14. With w = 100 that is 86 px,
            ' filling x 6 to 92, where the 8 px right column starts.
            moRect = New Rectangle(6, 0, w - 14, 6)
            MyG.DrawImage(bg, moRect, bgRect, GraphicsUnit.Pixel)
            '
            bgRect = New Rectangle(157, TopT, 8, 6)
            moRect = New Rectangle(w - 8, 0, 8, 6)
            MyG.DrawImage(bg, moRect, bgRect, GraphicsUnit.Pixel)
            '加中间竖
            bgRect = New Rectangle(0, TopT + 6, 6, 24)
            ' Side slices stretch their 24 source rows to h-12, so a 36 px button draws them at
            ' 1:1.
            moRect = New Rectangle(0, 6, 6, h - 12)
            MyG.DrawImage(bg, moRect, bgRect, GraphicsUnit.Pixel)
            '
            bgRect = New Rectangle(6, TopT + 6, 150, 23)
            moRect = New Rectangle(6, 6, w - 14, h - 12)
            MyG.DrawImage(bg, moRect, bgRect, GraphicsUnit.Pixel)
            '
            bgRect = New Rectangle(157, TopT + 6, 8, 24)
            moRect = New Rectangle(w - 8, 6, 8, h - 12)
            MyG.DrawImage(bg, moRect, bgRect, GraphicsUnit.Pixel)
            '地边
            bgRect = New Rectangle(0, TopT + 30, 6, 6)
            moRect = New Rectangle(0, h - 6, 6, 6)
            MyG.DrawImage(bg, moRect, bgRect, GraphicsUnit.Pixel)
            '
            bgRect = New Rectangle(6, TopT + 30, 150, 6)
            moRect = New Rectangle(6, h - 6, w - 14, 6)
            MyG.DrawImage(bg, moRect, bgRect, GraphicsUnit.Pixel)
            '
            bgRect = New Rectangle(157, TopT + 30, 8, 6)
            moRect = New Rectangle(w - 8, h - 6, 8, 6)
            MyG.DrawImage(bg, moRect, bgRect, GraphicsUnit.Pixel)
            'ico
            Dim bIcoWidth, bIcoHeight As Integer
            bIcoWidth = Me.bIco.Width
            bIcoHeight = Me.bIco.Height
            bgRect = New Rectangle(0, 0, bIcoWidth, bIcoHeight)
            ' The icon is scaled into a square inset 10 px: a height of 36 gives 16×16 at (10,10).
            moRect = New Rectangle(10, 10, h - 20, h - 20)
            MyG.DrawImage(bIco, moRect, bgRect, GraphicsUnit.Pixel)
            'texto
            Dim myBrush As New SolidBrush(Color.Black)
            ' The size is fixed at 8 points. Only the family and style follow the control's Font.
            Dim myFont As Font = New Font(Me.Font.FontFamily, 8, Me.Font.Style)
            Dim sf As New StringFormat
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center
            ' An empty label is replaced and stored, so _MyLabelT returns "按钮" afterwards.
            If Me.MyLabelT = "" Then
                Me.MyLabelT = "按钮"
            End If
            ' The text box starts at h-12 and is w-h wide: w 100 and h 36 give x 24 and width 64,
            ' with text centred both ways.
            MyG.DrawString(Me.MyLabelT, myFont, myBrush, New RectangleF((12 + h - 24), 1, w - h, h), sf)
            If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
            Me.BackgroundImage = MyPic
            MyG.Dispose()
            ' Releases every drawing object made in this call. If any step before this throws, the
            ' catch leaves the previous background in place.
            myBrush.Dispose() : myFont.Dispose() : sf.Dispose() : bg.Dispose()
        Catch ex As Exception

        End Try
    End Sub
#End Region
#Region "鼠标状态"
    '点击
    Private Sub newBtn_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        PicArea = 2
        DrawLabel()
    End Sub
    '进入
    Private Sub newBtn_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        ' MouseHover fires only after the pointer has rested on the button, not on entry, so the
        ' hover row appears after that delay.
        PicArea = 1
        DrawLabel()
    End Sub
    '离开
    Private Sub newBtn_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        PicArea = 0
        DrawLabel()
    End Sub
    '释放
    Private Sub newBtn_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' Releasing shows row 1, the same row as hover.
        PicArea = 1
        DrawLabel()
    End Sub
#End Region
#Region "大小改变时重绘"
    Private Sub newBtn_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
        DrawLabel()
    End Sub
#End Region
End Class
