' A bordered list-view control that wraps ListViewNF1, builds its columns from a delimited string,
' sorts on header clicks and turns a row selection into a DoInfo passed out through the ItemSelect
' event. Load sets up the layout and the sorter that ColumnClick relies on. WndProc then paints a
' one-pixel border in the margin that Load leaves around the inner list. SelAct is shared between
' the selection handler and a worker-thread callback, and stops the same row being reported twice
' in quick succession.
Imports System.Drawing.Imaging.PixelFormat
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports DoLib

Public Class NewListView

    ''' <summary>
    ''' Colour of the border painted in WndProc; callers change it through _BoderColor.
    ''' </summary>
    Dim BorderColor As Color = Color.FromArgb(221, 221, 221)
    Dim IsSel As Boolean
    ''' <summary>
    ''' Built once per instance from the startup folder and the NowToStr result.
    ''' </summary>
    Dim DebugFile As String = Application.StartupPath & "\NewListView" & NowToStr() & ".txt"

    Public Event ItemSelect(dIni As DoInfo, str As String)
    Dim LCS As ListViewColumnSorter
    ''' <summary>
    ''' Dname of the last row reported through ItemSelect; empty means the next selection is always
    ''' reported.
    ''' </summary>
    Dim SelAct As String = ""

    ''' <summary>
    ''' The list is placed 1 px inside the control on every side, which leaves the ring that WndProc
    ''' paints. Anchoring keeps that inset when the control is resized. The sorter is only assigned
    ''' here, so ColumnClick needs Load to have run first.
    ''' </summary>
    Private Sub NewListView_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        With ListViewNF1
            .BorderStyle = BorderStyle.None
            .FullRowSelect = True
            .Left = 1
            .Top = 1
            .Width = Width - 2
            .Height = Height - 2
            .GridLines = True
            .View = View.Details
            .Scrollable = True
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        End With
        LCS = New ListViewColumnSorter
        ListViewNF1.ListViewItemSorter = LCS
    End Sub
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        MyBase.WndProc(m)
        ' &HF is WM_PAINT. The border is drawn after the base painting so it ends up on top. Width
        ' - 1 and Height - 1 keep the right and bottom edges of the 1 px rectangle inside the
        ' window.
        If m.Msg = &HF Then
            Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
            Using p As New Pen(BorderColor, 1)
                g.DrawRectangle(p, Me.ClientRectangle.Left, Me.ClientRectangle.Top, Me.Width - 1, Me.Height - 1)
            End Using
            g.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Columns are separated by "|" and each may carry ",width". For example, "ID,60|Name" adds ID
    ''' at 60 px and Name at the default width.
    ''' </summary>
    Public Sub AddTit(str As String)
        Dim tArr As Array = Split(str, "|")
        For i As Integer = 0 To UBound(tArr)
            Dim tmp As String = tArr(i)
            Dim tArr1 As Array = Split(tmp, ",")
            If UBound(tArr1) >= 1 Then
                ' CInt throws if the width part is not numeric, so any columns after it are not
                ' added.
                ListViewNF1.Columns.Add(tArr1(0), CInt(tArr1(1)))
            Else
                ListViewNF1.Columns.Add(tmp)
            End If
        Next
    End Sub
    Public Sub SaveCsv(tit As String)
        ListViewNF1.SaveToCsv(tit)
    End Sub
    '列排序
    Private Sub ListViewNF1_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles ListViewNF1.ColumnClick
        ' Any error is swallowed, so a failed comparison leaves the current row order and the sort
        ' state as they were.
        Try
            If Not e.Column = LCS.SortColumn Then   '如果单击的是同一列，则顺序变逆 否则 按升序排列
                LCS.SortColumn = e.Column
                LCS.Order = SortOrder.Ascending
            Else
                If LCS.Order = SortOrder.Ascending Then
                    LCS.Order = SortOrder.Descending
                Else
                    LCS.Order = SortOrder.Ascending
                End If
            End If
            ListViewNF1.Sort()  '列排序
        Catch ex As Exception
        End Try
    End Sub

    Private Sub ListViewNF1_ItemSelect(id As Integer, str As String) Handles ListViewNF1.ItemSelect
        ' Assumes at least one row is selected. Column 1 identifies the item.
        Dim s As String = ListViewNF1.SelectedItems.Item(0).SubItems.Item(1).Text
        Dim di As DoInfo = New DoInfo(s)
        With di
            ' The full layout expects at least 8 subitems. With fewer, an index error stops the
            ' sequence part-way; fields already set are kept, and the catch fills the shorter
            ' Dname/Beian layout instead.
            Try
                .Dname = ListViewNF1.SelectedItems.Item(0).SubItems.Item(1).Text
                .RegTime = ListViewNF1.SelectedItems.Item(0).SubItems.Item(2).Text
                .UpTime = ListViewNF1.SelectedItems.Item(0).SubItems.Item(3).Text
                .OverTime = ListViewNF1.SelectedItems.Item(0).SubItems.Item(4).Text
                .Status = ListViewNF1.SelectedItems.Item(0).SubItems.Item(5).Text
                .DoStaStr = ListViewNF1.SelectedItems.Item(0).SubItems.Item(6).Text
                ' Keeps only the text before the first space, so "a b" becomes "a".
                .DelTime = ListViewNF1.SelectedItems.Item(0).SubItems.Item(7).Text.Split(" ")(0)
            Catch ex As Exception
                .Dname = ListViewNF1.SelectedItems.Item(0).SubItems.Item(1).Text
                .Beian = ListViewNF1.SelectedItems.Item(0).SubItems.Item(2).Text
            End Try

        End With
        TextBox1.Focus()
        ' Selecting the same Dname again raises no event until ReAct_RunOver clears SelAct.
        If SelAct = di.Dname Then Exit Sub
        SelAct = di.Dname
        ' A Sleep built with 100 is run on a new thread. Its RunOver event resets SelAct, which
        ' allows the same row to be reported again.
        Dim newSle As New Sleep(100)
        AddHandler newSle.RunOver, AddressOf ReAct_RunOver
        Dim newTh As New Threading.Thread(AddressOf newSle.Run)
        newTh.Start()
        RaiseEvent ItemSelect(di, str)
    End Sub
    Private Sub ReAct_RunOver(t As Integer)
        SelAct = ""
    End Sub

    Public Sub SelAll()
        For Each l As ListViewItem In ListViewNF1.Items
            l.Checked = True
        Next
    End Sub
    ''' <summary>
    ''' Returns the column 1 text of each checked row, or an empty list when nothing is checked or
    ''' checkboxes are off.
    ''' </summary>
    Public Function GetCheck() As ArrayList
        GetCheck = New ArrayList
        For Each l As ListViewItem In ListViewNF1.CheckedItems
            GetCheck.Add(l.SubItems.Item(1).Text)
        Next
    End Function
    Public Sub clear()
        ListViewNF1.Items.Clear()
    End Sub

    Public Property _WiList As Array
        Set(Value As Array)
            ListViewNF1.WiList = Value
        End Set
        Get
            Return ListViewNF1.WiList
        End Get
    End Property
    Public Property _BoderColor As Color
        Set(Value As Color)
            BorderColor = Value
        End Set
        Get
            Return BorderColor
        End Get
    End Property
    ''' <summary>
    ''' Turning this on shows checkboxes, which SelAll and GetCheck work with.
    ''' </summary>
    Public Property _IsSel As Boolean
        Set(Value As Boolean)

            IsSel = Value
            ListViewNF1.CheckBoxes = Value
        End Set
        Get
            Return IsSel
        End Get
    End Property

    Private Sub ListViewNF1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListViewNF1.SelectedIndexChanged

    End Sub
End Class
