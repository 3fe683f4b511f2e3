''' <summary>
''' A caption bar that draws the FrameTop image stretched along its bottom edge and its title text
''' in the area above it. The bitmap is rebuilt on load and on every resize. Loading also makes the
''' hosting form TopMost.
''' </summary>
Public Class SplitLine
    Private MyLabelT As String = ""
    ''' <summary>
    ''' The setter only stores the text; it appears the next time DrawLabel runs, on load or on
    ''' resize.
    ''' </summary>
    Public Overrides Property Text As String
        Get
            Return MyLabelT
        End Get
        Set(value As String)
            MyLabelT = value
        End Set
    End Property
    Private Sub SplitLine_Load(sender As Object, e As EventArgs) Handles Me.Load
        DrawLabel()
        FindForm.TopMost = True
    End Sub
    Private Sub DrawLabel()
        Try
            Dim InImg As Image = My.Resources.FrameTop
            Dim nHeight As Integer = Height
            Dim nWidth As Integer = Width

            Dim bmp As Bitmap = New Bitmap(nWidth, nHeight, System.Drawing.Imaging.PixelFormat.Format32bppArgb)
            Dim g As Graphics = Graphics.FromImage(bmp)
            Dim InputRectangle As Rectangle = New Rectangle(0, 0, InImg.Width, InImg.Height)
            ' The image keeps its own height and is stretched to the full width at the bottom. For
            ' example, a 200x30 control with a 6 px image gets the strip from y 24 to 30.
            Dim OutputRectangle As Rectangle = New Rectangle(0, nHeight - InImg.Height, nWidth, InImg.Height)
            g.DrawImage(InImg, OutputRectangle, InputRectangle, GraphicsUnit.Pixel)
            '写标题
            Dim fBrush As SolidBrush = New SolidBrush(Color.Black)
            Dim strFont As Font = New Font(Me.Font.FontFamily, 8, Me.Font.Style)
            Dim StrFormat As StringFormat = New StringFormat
            StrFormat.Alignment = StringAlignment.Near
            StrFormat.LineAlignment = StringAlignment.Center
            If Not MyLabelT = "" Then
                ' The text box excludes a square of the control's height at the right and the
                ' strip at the bottom. In the 200x30 example it is 170x24, with the text
                ' vertically centred.
                g.DrawString(MyLabelT, strFont, fBrush, New RectangleF(0, 0, nWidth - nHeight, nHeight - InImg.Height), StrFormat)
            End If

            If Me.BackgroundImage IsNot Nothing Then Me.BackgroundImage.Dispose()
            Me.BackgroundImage = bmp
            g.Dispose()
            InImg.Dispose() : fBrush.Dispose() : strFont.Dispose() : StrFormat.Dispose()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub SplitLine_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        DrawLabel()
    End Sub
End Class
