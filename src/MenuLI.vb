''' <summary>
''' Menu button that paints itself into its BackgroundImage from a sprite sheet and, when released,
''' shows an assigned form. PicArea picks the visual state: 0 normal, 1 hover, 2 pressed or
''' selected. The icon, label and selection setters and the mouse handlers set that state and then
''' call DrawLabel to repaint. While _Login is false, a click only shows a sign-in message.
''' Otherwise the target form is shown, and the form hosting the button is hidden unless both have
''' the same Name.
''' </summary>
Public Class MenuLI


    Private Sub MenuLI_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    ''' <summary>
    ''' Each state value selects a 61-pixel-tall band of the MenuLi sprite sheet, so state 2 reads
    ''' from y 122.
    ''' </summary>
    Private PicArea As Integer = 0
    Private ThDraw As System.Threading.Thread
    Private bIco As Image = My.Resources.MainIco
    Public Property _bIco As Image
        Get
            Return bIco
        End Get
        Set(ByVal Value As Image)
            bIco = Value
            DrawLabel()
        End Set
    End Property
    Private MyLabelT As String = "我的按钮"
    Public Property _MyLabelT As String
        Get
            Return MyLabelT
        End Get
        Set(ByVal Value As String)
            MyLabelT = Value
            DrawLabel()
        End Set
    End Property
    Private IsSel As Boolean = False
    Public Property _IsSel As Boolean
        Get
            Return IsSel
        End Get
        Set(ByVal Value As Boolean)
            IsSel = Value
            ' Selection pins the pressed band, so the item stays highlighted after the mouse
            ' leaves.
            If IsSel Then
                PicArea = 2
            Else
                PicArea = 0
            End If
            DrawLabel()
        End Set
    End Property
    Private sFrm As System.Windows.Forms.Form
    Public Property _ShowFrm() As System.Windows.Forms.Form
        Get
            Return sFrm
        End Get
        Set(ByVal Value As System.Windows.Forms.Form)
            sFrm = Value
        End Set
    End Property
    ''' <summary>
    ''' When false, MouseUp stops after showing a sign-in message.
    ''' </summary>
    Private Login As Boolean = True

    Public Property _Login As Boolean
        Get
            Return Login
        End Get
        Set(value As Boolean)
            Login = value
        End Set
    End Property
    Private Sub MenuLI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        DrawLabel()

    End Sub
    Private Sub DrawLabel()
        ' Any drawing failure is ignored, leaving the last painted image in place.
        Try
            Dim MenuImg As Image = My.Resources.MenuLi
            Dim lx As Integer = Me.Width
            Dim ly As Integer = Me.Height
            Dim m_bmp As New System.Drawing.Bitmap(lx, ly, Imaging.PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(m_bmp)

            Dim TopY As Integer = PicArea * 61
            ' Three 6-pixel tiles from the band (top, middle and bottom) are stretched across the
            ' full width. The middle one fills all but 6 pixels at each end, so a 40-pixel-tall
            ' item gets a 28-pixel middle.
            Dim Srect As New Rectangle(0, TopY, 6, 6)
            Dim Drect As New Rectangle(0, 0, lx, 6)
            g.DrawImage(MenuImg, Drect, Srect, GraphicsUnit.Pixel)
            Srect = New Rectangle(6, TopY + 6, 6, 6)
            Drect = New Rectangle(0, 6, lx, ly - 12)
            g.DrawImage(MenuImg, Drect, Srect, GraphicsUnit.Pixel)
            Srect = New Rectangle(55, TopY + 55, 6, 6)
            Drect = New Rectangle(0, ly - 6, lx, 6)
            g.DrawImage(MenuImg, Drect, Srect, GraphicsUnit.Pixel)
            Dim IcoW As Integer = bIco.Width
            Dim IcoH As Integer = bIco.Height
            ' The icon side scales with the font. At 9 points it is 13.5, stored as 14, and with
            ' height 40 it sits (40-14)/2 = 13 pixels from the left and top.
            Dim DX As Integer = Font.SizeInPoints * 1.5
            Srect = New Rectangle(0, 0, IcoW, IcoH)
            Drect = New Rectangle((ly - DX) / 2, (ly - DX) / 2, DX, DX)
            g.DrawImage(bIco, Drect, Srect, GraphicsUnit.Pixel)
            If PicArea = 2 Then
                ' Pressed or selected items also get an 8 by 16 marker from the sheet at the right
                ' edge, vertically centred.
                Srect = New Rectangle(238, 145, 8, 16)
                Drect = New Rectangle(lx - 8, ly / 2 - 8, 8, 16)
                g.DrawImage(MenuImg, Drect, Srect, GraphicsUnit.Pixel)
            End If
            Dim sbrush As SolidBrush = New SolidBrush(Color.Black)
            Dim f As Font = New Font(Font.FontFamily, Font.Size)
            Dim drawFormat As StringFormat = New StringFormat()
            drawFormat.LineAlignment = (StringAlignment.Center)
            ' An empty label is replaced, and the field keeps the replacement for later draws.
            If MyLabelT = "" Then MyLabelT = "按钮"

            ' Text starts after a square as wide as the item is tall; width 200 and height 40 give
            ' a 140-pixel text box.
            g.DrawString(MyLabelT, f, sbrush, New RectangleF(ly, 0, lx - ly * 3 / 2, ly), drawFormat)
            ' The previous bitmap is disposed before the new one takes its place, and from then on
            ' the control holds m_bmp.
            If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
            Me.BackgroundImage = m_bmp
            g.Dispose()
            MenuImg.Dispose() : sbrush.Dispose() : f.Dispose() : drawFormat.Dispose()

        Catch ex As Exception

        End Try
    End Sub

    Private Sub MenuLI_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        PicArea = 2
        DrawLabel()
    End Sub
    Private Sub MenuLI_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        PicArea = 1
        DrawLabel()
    End Sub
    Private Sub MenuLI_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        If IsSel Then
            PicArea = 2
        Else
            PicArea = 0
        End If
        DrawLabel()
    End Sub
    Private Sub MenuLI_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If Not Login Then
            MsgBox("请登录后操作")
            Exit Sub
        End If
        If IsSel Then
            PicArea = 2
        Else
            PicArea = 1
        End If
        ' _ShowFrm must be set before the first click that passes the login check.
        sFrm.Show()
        sFrm.ShowInTaskbar = True
        ' Comparing by Name means a button whose target is its own form does not hide that form.
        If Not Me.FindForm.Name = sFrm.Name Then
            Me.FindForm.Hide()
        End If

        DrawLabel()
    End Sub
End Class
