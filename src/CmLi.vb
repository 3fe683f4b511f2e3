''' <summary>
''' A list-row control that paints its whole look into a bitmap and sets it as BackgroundImage.
''' DrawLabel is the only renderer; it runs on load, on resize, after each property setter except
''' _BtnId, and after each mouse handler changes MouseEvt. The selected flag overrides mouse
''' styling. In check mode the icon is replaced by the Check resource, and CheckEd picks which 16x16
''' cell of it is drawn. Releasing the mouse raises MyEvents with the current label text, which is
''' how a parent list learns of a click.
''' </summary>
Public Class CmLi
    ''' <summary>
    ''' MouseEvt holds 0 for idle, 1 for hover and 2 for pressed, as set by the mouse handlers;
    ''' DrawLabel's Select Case reads it.
    ''' </summary>
    Dim MouseEvt As Integer = 0, IsSel As Boolean = False
    Dim ThDraw As Threading.Thread
    Dim bIco As Image = My.Resources.MainIco
    Dim MyLabelT As String = "我的按钮"
    Dim BtnId As Integer = 0
    Dim IsCheck As Boolean = False
    Dim CheckEd As Boolean = False
    Public Event MyEvents(re As String)
    Public Property _bIco() As Image
        Get
            Return bIco
        End Get
        Set(ByVal newBIco As Image)
            bIco = newBIco
            DrawLabel()
        End Set
    End Property
    Public Property _MyLabelT() As String
        Get
            Return MyLabelT
        End Get
        Set(ByVal newMyLabelT As String)
            MyLabelT = newMyLabelT
            DrawLabel()
        End Set
    End Property
    Public Property _IsSel() As Boolean
        Get
            Return IsSel
        End Get
        Set(ByVal newIsSel As Boolean)
            IsSel = newIsSel
            DrawLabel()
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other setters, this one does not redraw, because the id is not part of the
    ''' picture.
    ''' </summary>
    Public Property _BtnId() As Integer
        Get
            Return BtnId
        End Get
        Set(ByVal newBtnId As Integer)
            BtnId = newBtnId
        End Set
    End Property
    Public Property _ischeck() As Boolean
        Get
            Return IsCheck
        End Get
        Set(ByVal newis As Boolean)
            IsCheck = newis
            DrawLabel()
        End Set
    End Property
    Public Property _CheckEd() As Boolean
        Get
            Return CheckEd
        End Get
        Set(ByVal newis As Boolean)
            CheckEd = newis
            DrawLabel()
        End Set
    End Property
    Private Sub CmLi_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DrawLabel()
    End Sub
    ''' <summary>
    ''' If the bitmap cannot be made or drawn, for example at zero width or height, the exception is
    ''' swallowed and the previous background stays.
    ''' </summary>
    Private Sub DrawLabel()
        Try
            Dim MaxLocX As Integer, MaxLocY As Integer
            MaxLocX = Me.Width : MaxLocY = Me.Height
            Dim bitmap As New Bitmap(MaxLocX, MaxLocY, Imaging.PixelFormat.Format32bppArgb)
            Dim gp As Graphics = Graphics.FromImage(bitmap)
            ' This overwrites the field itself, so turning check mode off later does not bring
            ' back the earlier icon.
            If IsCheck Then
                bIco = My.Resources.Check
            End If
            If IsSel Then
                Using b As New SolidBrush(Color.FromArgb(255, 255, 255)), p As New Pen(Color.FromArgb(219, 219, 219))
                    gp.FillRectangle(b, 0, 0, MaxLocX, MaxLocY)
                    gp.DrawRectangle(p, 0, 0, MaxLocX - 1, MaxLocY - 1)
                End Using
            Else
                ' Idle draws white with a top separator line, hover and pressed fill with a solid
                ' tint, and any other value leaves the bitmap transparent.
                Select Case MouseEvt
                    Case 0
                        Using b As New SolidBrush(Color.FromArgb(255, 255, 255)), p As New Pen(Color.FromArgb(219, 219, 219))
                            gp.FillRectangle(b, 0, 0, MaxLocX, MaxLocY)
                            gp.DrawLine(p, 0, 0, MaxLocX, 0)
                        End Using
                    Case 1
                        Using b As New SolidBrush(Color.FromArgb(178, 197, 216))
                            gp.FillRectangle(b, 0, 0, MaxLocX, MaxLocY)
                        End Using
                    Case 2
                        Using b As New SolidBrush(Color.FromArgb(163, 172, 255))
                            gp.FillRectangle(b, 0, 0, MaxLocX, MaxLocY)
                        End Using
                End Select
            End If
            Dim w As Integer = bIco.Width, h As Integer = bIco.Height
            Dim Srect, Drect As Rectangle

            If Not IsCheck Then
                ' The whole source image is squeezed into a fixed 18x18 box at (4,8), whatever its
                ' size.
                Srect = New Rectangle(0, 0, w, h) : Drect = New Rectangle(4, 8, 18, 18)
            Else
                If Not CheckEd Then
                    ' VB's / returns a Double that is rounded when it becomes an Integer. Height
                    ' 32 gives (32-16)/2 = 8; height 33 gives 8.5, which rounds to 8 under
                    ' banker's rounding.
                    Srect = New Rectangle(0, 0, 16, 16) : Drect = New Rectangle(4, (MaxLocY - 16) / 2, 16, 16)
                Else
                    Srect = New Rectangle(0, 16, 16, 16) : Drect = New Rectangle(4, (MaxLocY - 16) / 2, 16, 16)
                End If
            End If

            gp.DrawImage(bIco, Drect, Srect, GraphicsUnit.Pixel)

            Dim sb As New SolidBrush(Color.Black)

            Dim myFt As Font
            myFt = New Font(Me.Font.FontFamily, 8, Me.Font.Style)
            Dim strFormat As New StringFormat()
            strFormat.Alignment = StringAlignment.Center
            strFormat.LineAlignment = StringAlignment.Center
            strFormat.Trimming = StringTrimming.EllipsisCharacter
            ' The default is stored in the field, so the getter and the later MouseUp event return
            ' it too.
            If MyLabelT = "" Then MyLabelT = "按钮"
            ' The text box starts at 18 + (Height - 24) and is Width - Height wide. For 32x200
            ' that gives x 26 and width 168, clear of the icon area.
            gp.DrawString(MyLabelT, myFt, sb, New RectangleF(18 + (MaxLocY - 24), 2, MaxLocX - MaxLocY, MaxLocY), strFormat)
            sb.Dispose() : myFt.Dispose() : strFormat.Dispose() : gp.Dispose()
            ' The old bitmap is disposed before it is replaced, so repeated redraws do not pile up
            ' undisposed images.
            If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
            Me.BackgroundImage = bitmap
        Catch ex As Exception
        End Try
    End Sub
    Private Sub CmLi_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        MouseEvt = 2 : DrawLabel()
    End Sub
    ''' <summary>
    ''' MouseHover fires only after the pointer rests on the control, so the hover tint appears
    ''' after a delay rather than on entry.
    ''' </summary>
    Private Sub CmLi_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseHover
        MouseEvt = 1 : DrawLabel()
    End Sub
    Private Sub CmLi_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles Me.MouseLeave
        MouseEvt = 0 : DrawLabel()
    End Sub
    Private Sub CmLi_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        ' Redraw comes before the event so the row looks idle again before the parent reacts. The
        ' event fires for any mouse button.
        MouseEvt = 0 : DrawLabel()
        RaiseEvent MyEvents(MyLabelT)
    End Sub
    Private Sub CmLi_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        DrawLabel()
    End Sub
End Class
