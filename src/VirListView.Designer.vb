<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VirListView
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TopMenu1 = New Ctrls.TopMenu()
        Me.ListViewNF1 = New Ctrls.ListViewNF(Me.components)
        Me.SuspendLayout()
        '
        'TopMenu1
        '
        Me.TopMenu1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TopMenu1.BackColor = System.Drawing.Color.White
        Me.TopMenu1.Location = New System.Drawing.Point(1, 1)
        Me.TopMenu1.Name = "TopMenu1"
        Me.TopMenu1.Size = New System.Drawing.Size(663, 30)
        Me.TopMenu1.TabIndex = 1
        Me.TopMenu1.ValLi = Nothing
        '
        'ListViewNF1
        '
        Me.ListViewNF1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewNF1.FullRowSelect = True
        Me.ListViewNF1.Location = New System.Drawing.Point(3, 50)
        Me.ListViewNF1.Name = "ListViewNF1"
        Me.ListViewNF1.Size = New System.Drawing.Size(659, 423)
        Me.ListViewNF1.TabIndex = 0
        Me.ListViewNF1.UseCompatibleStateImageBehavior = False
        Me.ListViewNF1.WiList = New String(-1) {}
        '
        'VirListView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.Controls.Add(Me.TopMenu1)
        Me.Controls.Add(Me.ListViewNF1)
        Me.Name = "VirListView"
        Me.Size = New System.Drawing.Size(667, 476)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ListViewNF1 As ListViewNF
    Friend WithEvents TopMenu1 As TopMenu

End Class
