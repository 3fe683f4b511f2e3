<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class NewListView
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
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ListViewNF1 = New ListViewNF(Me.components)
        Me.SuspendLayout()
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(16, 111)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(100, 21)
        Me.TextBox1.TabIndex = 1
        '
        'ListViewNF1
        '
        Me.ListViewNF1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ListViewNF1.FullRowSelect = True
        Me.ListViewNF1.Location = New System.Drawing.Point(0, 0)
        Me.ListViewNF1.Margin = New System.Windows.Forms.Padding(10)
        Me.ListViewNF1.Name = "ListViewNF1"
        Me.ListViewNF1.Size = New System.Drawing.Size(140, 140)
        Me.ListViewNF1.TabIndex = 0
        Me.ListViewNF1.UseCompatibleStateImageBehavior = False
        Me.ListViewNF1.WiList = New String(-1) {}
        '
        'NewListView
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ListViewNF1)
        Me.Controls.Add(Me.TextBox1)
        Me.Name = "NewListView"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ListViewNF1 As ListViewNF

    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox

End Class
