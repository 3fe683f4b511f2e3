<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LogBox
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LogBox))
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NewBtn2 = New Ctrls.newBtn()
        Me.NewBtn1 = New Ctrls.newBtn()
        Me.MytextBox2 = New Ctrls.MytextBox()
        Me.MytextBox1 = New Ctrls.MytextBox()
        Me.NewBtn3 = New Ctrls.newBtn()
        Me.NewBtn4 = New Ctrls.newBtn()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.NewBtn3)
        Me.Panel1.Controls.Add(Me.NewBtn4)
        Me.Panel1.Location = New System.Drawing.Point(248, -8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(142, 235)
        Me.Panel1.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Font = New System.Drawing.Font("微软雅黑", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(10, 37)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(113, 23)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "第三方接入"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(11, 69)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(112, 12)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "无需注册 一键登录"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'NewBtn2
        '
        Me.NewBtn2._bIco = CType(resources.GetObject("NewBtn2._bIco"), System.Drawing.Image)
        Me.NewBtn2._MyLabelT = "登陆"
        Me.NewBtn2.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NewBtn2.BackgroundImage = CType(resources.GetObject("NewBtn2.BackgroundImage"), System.Drawing.Image)
        Me.NewBtn2.Location = New System.Drawing.Point(134, 144)
        Me.NewBtn2.Name = "NewBtn2"
        Me.NewBtn2.Size = New System.Drawing.Size(101, 49)
        Me.NewBtn2.TabIndex = 3
        '
        'NewBtn1
        '
        Me.NewBtn1._bIco = CType(resources.GetObject("NewBtn1._bIco"), System.Drawing.Image)
        Me.NewBtn1._MyLabelT = "注册"
        Me.NewBtn1.BackgroundImage = CType(resources.GetObject("NewBtn1.BackgroundImage"), System.Drawing.Image)
        Me.NewBtn1.Location = New System.Drawing.Point(16, 144)
        Me.NewBtn1.Name = "NewBtn1"
        Me.NewBtn1.Size = New System.Drawing.Size(104, 49)
        Me.NewBtn1.TabIndex = 2
        '
        'MytextBox2
        '
        Me.MytextBox2._bIco = CType(resources.GetObject("MytextBox2._bIco"), System.Drawing.Image)
        Me.MytextBox2._borderColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.MytextBox2._dText = "测试"
        Me.MytextBox2._passWord = True
        Me.MytextBox2._ShowIco = True
        Me.MytextBox2._text = ""
        Me.MytextBox2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MytextBox2.BackgroundImage = CType(resources.GetObject("MytextBox2.BackgroundImage"), System.Drawing.Image)
        Me.MytextBox2.Font = New System.Drawing.Font("微软雅黑", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MytextBox2.Location = New System.Drawing.Point(20, 92)
        Me.MytextBox2.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.MytextBox2.Name = "MytextBox2"
        Me.MytextBox2.Size = New System.Drawing.Size(207, 33)
        Me.MytextBox2.TabIndex = 1
        '
        'MytextBox1
        '
        Me.MytextBox1._bIco = CType(resources.GetObject("MytextBox1._bIco"), System.Drawing.Image)
        Me.MytextBox1._borderColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.MytextBox1._dText = "测试"
        Me.MytextBox1._passWord = False
        Me.MytextBox1._ShowIco = True
        Me.MytextBox1._text = ""
        Me.MytextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MytextBox1.BackgroundImage = CType(resources.GetObject("MytextBox1.BackgroundImage"), System.Drawing.Image)
        Me.MytextBox1.Font = New System.Drawing.Font("微软雅黑", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.MytextBox1.Location = New System.Drawing.Point(20, 32)
        Me.MytextBox1.Margin = New System.Windows.Forms.Padding(6, 6, 6, 6)
        Me.MytextBox1.Name = "MytextBox1"
        Me.MytextBox1.Size = New System.Drawing.Size(207, 33)
        Me.MytextBox1.TabIndex = 0
        '
        'NewBtn3
        '
        Me.NewBtn3._bIco = CType(resources.GetObject("NewBtn3._bIco"), System.Drawing.Image)
        Me.NewBtn3._MyLabelT = "QQ登陆"
        Me.NewBtn3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NewBtn3.BackgroundImage = CType(resources.GetObject("NewBtn3.BackgroundImage"), System.Drawing.Image)
        Me.NewBtn3.Location = New System.Drawing.Point(11, 98)
        Me.NewBtn3.Name = "NewBtn3"
        Me.NewBtn3.Size = New System.Drawing.Size(113, 49)
        Me.NewBtn3.TabIndex = 4
        '
        'NewBtn4
        '
        Me.NewBtn4._bIco = CType(resources.GetObject("NewBtn4._bIco"), System.Drawing.Image)
        Me.NewBtn4._MyLabelT = " 微博登陆"
        Me.NewBtn4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.NewBtn4.BackgroundImage = CType(resources.GetObject("NewBtn4.BackgroundImage"), System.Drawing.Image)
        Me.NewBtn4.Location = New System.Drawing.Point(10, 153)
        Me.NewBtn4.Name = "NewBtn4"
        Me.NewBtn4.Size = New System.Drawing.Size(113, 49)
        Me.NewBtn4.TabIndex = 5
        '
        'LogBox
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.Controls.Add(Me.NewBtn2)
        Me.Controls.Add(Me.NewBtn1)
        Me.Controls.Add(Me.MytextBox2)
        Me.Controls.Add(Me.MytextBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "LogBox"
        Me.Size = New System.Drawing.Size(378, 218)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MytextBox1 As Ctrls.MytextBox
    Friend WithEvents MytextBox2 As Ctrls.MytextBox
    Friend WithEvents NewBtn1 As Ctrls.newBtn
    Friend WithEvents NewBtn2 As Ctrls.newBtn
    Friend WithEvents NewBtn3 As Ctrls.newBtn
    Friend WithEvents NewBtn4 As Ctrls.newBtn
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

End Class
