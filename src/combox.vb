' A drop-down selector built from CmLi rows. ReCtr splits the comma-separated StrList into rows
' and stacks them under a header strip MinHeight tall. Clicking the header switches the height
' between collapsed and expanded. When a row is clicked, its event stores the text as the
' selection, collapses the control and raises MyEvents again. Each height change fires Resize,
' which redraws the header through DrawBg and keeps the row widths in step with LabWidth.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Public Class ComBox


    ''' <summary>
    ''' MaxHeight and LabNum start with placeholder values. ReCtr recomputes them from StrList, and
    ''' Resize keeps LabWidth updated.
    ''' </summary>
    Dim StrList As String = "数据1,数据2,数据3", LabNum As Integer = 5, MinHeight As Integer = 32, LiHeight As Integer = 32, MaxHeight As Integer = 32 * (LabNum + 2), LabWidth As Integer = Me.Width
    Dim LabArr As New ArrayList, SelStr As String = ""

    Dim bIco As Image = My.Resources.MainIco
    Public Event MyEvents(re As String)
    Public Property _StrList() As String
        Get
            Return StrList
        End Get
        Set(ByVal newStrList As String)
            StrList = newStrList : ReCtr()
        End Set
    End Property
    Public Property _bIco() As Image
        Get
            Return bIco
        End Get
        Set(ByVal newBIco As Image)
            bIco = newBIco
        End Set
    End Property
    Public Property _MyLabelT() As String
        Get
            Return SelStr
        End Get
        Set(ByVal ChText As String)
            SelStr = ChText
        End Set
    End Property
    Private Sub ComBox_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        ' The expanded height is one pixel more than MaxHeight, so the toggle test is unambiguous.
        ' Collapsed at 32 is below 33, so it expands; at any taller height it collapses.
        If Me.Height < MinHeight + 1 Then
            Me.Height = MaxHeight + 1
        Else
            Me.Height = MinHeight
        End If
    End Sub
    Private Sub ComBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Height = MinHeight : ReCtr()
    End Sub
    Private Sub ReCtr()
        Dim arr As Array = Split(StrList, ",")
        ' UBound returns the last index, so LabNum is the item count minus one. For "a,b,c" it is
        ' 2, and MaxHeight becomes 32 + 3*32 = 128.
        LabNum = UBound(arr)
        MaxHeight = MinHeight + (LabNum + 1) * LiHeight
        ' The old rows are disposed and cleared first, so setting StrList again replaces rows
        ' instead of stacking new ones on top.
        For Each old As CmLi In LabArr : old.Dispose() : Next
        LabArr.Clear() : Me.Controls.Clear()
        For i = 0 To LabNum
            Dim cli As New CmLi
            Me.Controls.Add(cli) : LabArr.Add(cli)
            With cli
                .Width = LabWidth - 2
                ' Row i sits at MinHeight + 32*i, just below the header. Left 1 and width
                ' LabWidth-2 leave a one-pixel border on each side.
                .Height = LiHeight : .Left = 1 : .Top = MinHeight + LiHeight * i
                ._MyLabelT = arr(i)
                ' Each row gets the icon current at rebuild time. A later _bIco assignment reaches
                ' neither the rows nor the header until the next rebuild or resize.
                ._bIco = bIco
                AddHandler cli.MyEvents, AddressOf Me.Cli_MyEvents
            End With
        Next
    End Sub
    Private Sub Cli_MyEvents(ByVal re As String)
        SelStr = re
        ' Collapsing triggers Resize, and its DrawBg shows the new SelStr in the header.
        Me.Height = MinHeight
        RaiseEvent MyEvents(re)
    End Sub
    Private Sub DrawBg()
        Try
            Dim MaxLocX As Integer, MaxLocY As Integer
            MaxLocX = Me.Width : MaxLocY = Me.Height
            Dim bitmap As New Bitmap(MaxLocX, MaxLocY, Imaging.PixelFormat.Format32bppArgb)
            Dim gp As Graphics = Graphics.FromImage(bitmap)
            Using b As New SolidBrush(Color.FromArgb(255, 255, 255)), p As New Pen(Color.FromArgb(219, 219, 219))
                gp.FillRectangle(b, 0, 0, MaxLocX, MaxLocY)
                gp.DrawRectangle(p, 0, 0, MaxLocX - 1, MaxLocY - 1)
            End Using
            Dim w As Integer = bIco.Width, h As Integer = bIco.Height
            Dim Srect, Drect As Rectangle
            Dim NewHeight As Integer = MinHeight - 10, NewWidth As Integer
            ' The icon is scaled to a height of MinHeight-10 = 22, keeping its aspect ratio. A
            ' 48x48 icon becomes 22x22. A 16x16 icon would grow to 22, so the check keeps it at
            ' 16x16.
            NewWidth = w * NewHeight / h
            If NewWidth > w Or NewHeight > h Then
                NewWidth = w : NewHeight = h
            End If
            Srect = New Rectangle(0, 0, w, h) : Drect = New Rectangle(6, (MinHeight - NewHeight) / 2, NewWidth, NewHeight)
            gp.DrawImage(bIco, Drect, Srect, GraphicsUnit.Pixel)

            Dim bIco2 As Image = My.Resources.CombIco
            w = bIco2.Width : h = bIco2.Height
            ' The arrow is right-aligned 5 pixels from the edge and centred vertically inside the
            ' header, not the whole control.
            Srect = New Rectangle(0, 0, w, h) : Drect = New Rectangle(MaxLocX - w - 5, (MinHeight - h) / 2, w, h)
            gp.DrawImage(bIco2, Drect, Srect, GraphicsUnit.Pixel)

            Dim sb As New SolidBrush(Color.Black)

            Dim myFt As Font
            myFt = New Font(Me.Font.FontFamily, 8, Me.Font.Style)
            Dim strFormat As New StringFormat()
            strFormat.Alignment = StringAlignment.Center
            strFormat.LineAlignment = StringAlignment.Center
            If SelStr = "" Then SelStr = "按钮"
            gp.DrawString(SelStr, myFt, sb, New RectangleF(18, 5, MaxLocX - 24, 24), strFormat)
            sb.Dispose() : myFt.Dispose() : strFormat.Dispose() : bIco2.Dispose() : gp.Dispose()
            If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
            Me.BackgroundImage = bitmap
        Catch ex As Exception
        End Try
    End Sub
    Private Sub ComBox_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Resize also fires on every expand or collapse, so the header and row widths are
        ' refreshed then too.
        LabWidth = Me.Width : DrawBg()
        For i = 0 To LabArr.Count - 1
            Dim ci As CmLi = LabArr(i)
            ci.Width = LabWidth - 2
        Next
    End Sub
End Class
