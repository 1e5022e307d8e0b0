<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ServerForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
        Me.Rad4 = New System.Windows.Forms.RadioButton()
        Me.Rad1 = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Texpaw = New System.Windows.Forms.TextBox()
        Me.Texuse = New System.Windows.Forms.TextBox()
        Me.Labpw = New System.Windows.Forms.Label()
        Me.Labuse = New System.Windows.Forms.Label()
        Me.Tex1 = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Butnet = New System.Windows.Forms.Button()
        Me.Labnet = New System.Windows.Forms.Label()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Butdbase = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Rad4
        '
        Me.Rad4.AutoSize = True
        Me.Rad4.Location = New System.Drawing.Point(124, 10)
        Me.Rad4.Name = "Rad4"
        Me.Rad4.Size = New System.Drawing.Size(119, 16)
        Me.Rad4.TabIndex = 18
        Me.Rad4.Text = "字符连接文件访问"
        Me.Rad4.UseVisualStyleBackColor = True
        '
        'Rad1
        '
        Me.Rad1.AutoSize = True
        Me.Rad1.Checked = True
        Me.Rad1.Location = New System.Drawing.Point(28, 10)
        Me.Rad1.Name = "Rad1"
        Me.Rad1.Size = New System.Drawing.Size(59, 16)
        Me.Rad1.TabIndex = 17
        Me.Rad1.TabStop = True
        Me.Rad1.Text = "IP访问"
        Me.Rad1.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Texpaw)
        Me.GroupBox1.Controls.Add(Me.Texuse)
        Me.GroupBox1.Controls.Add(Me.Labpw)
        Me.GroupBox1.Controls.Add(Me.Labuse)
        Me.GroupBox1.Controls.Add(Me.Tex1)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 32)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(303, 88)
        Me.GroupBox1.TabIndex = 19
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "IP访问"
        '
        'Texpaw
        '
        Me.Texpaw.Location = New System.Drawing.Point(65, 62)
        Me.Texpaw.Name = "Texpaw"
        Me.Texpaw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Texpaw.Size = New System.Drawing.Size(134, 21)
        Me.Texpaw.TabIndex = 17
        Me.Texpaw.Text = "123456"
        Me.ToolTip1.SetToolTip(Me.Texpaw, "sqlserver身份验证用密码" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "是你在安装sqlserver2008时设置的。")
        '
        'Texuse
        '
        Me.Texuse.Location = New System.Drawing.Point(65, 38)
        Me.Texuse.Name = "Texuse"
        Me.Texuse.Size = New System.Drawing.Size(134, 21)
        Me.Texuse.TabIndex = 16
        Me.Texuse.Text = "sa"
        Me.ToolTip1.SetToolTip(Me.Texuse, "sqlserver身份验证用户名" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "是你在安装sqlserver2008时设置的。")
        '
        'Labpw
        '
        Me.Labpw.AutoSize = True
        Me.Labpw.Location = New System.Drawing.Point(9, 64)
        Me.Labpw.Name = "Labpw"
        Me.Labpw.Size = New System.Drawing.Size(29, 12)
        Me.Labpw.TabIndex = 14
        Me.Labpw.Text = "密码"
        '
        'Labuse
        '
        Me.Labuse.AutoSize = True
        Me.Labuse.Location = New System.Drawing.Point(9, 40)
        Me.Labuse.Name = "Labuse"
        Me.Labuse.Size = New System.Drawing.Size(41, 12)
        Me.Labuse.TabIndex = 15
        Me.Labuse.Text = "用户名"
        '
        'Tex1
        '
        Me.Tex1.Location = New System.Drawing.Point(65, 14)
        Me.Tex1.Name = "Tex1"
        Me.Tex1.Size = New System.Drawing.Size(134, 21)
        Me.Tex1.TabIndex = 4
        Me.Tex1.Text = "192.168.100.1,1433"
        Me.ToolTip1.SetToolTip(Me.Tex1, "服务器ip+1433 " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "如果你的服务ip是192.160.60.20，则填：" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "192.168.60.20,1433" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10))
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(206, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(97, 42)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "输入服务器电脑的IP,IP和端口号中间是英文，号"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "服务器IP"
        '
        'Butnet
        '
        Me.Butnet.Location = New System.Drawing.Point(180, 11)
        Me.Butnet.Name = "Butnet"
        Me.Butnet.Size = New System.Drawing.Size(99, 23)
        Me.Butnet.TabIndex = 9
        Me.Butnet.Text = "导入连接文件"
        Me.Butnet.UseVisualStyleBackColor = True
        '
        'Labnet
        '
        Me.Labnet.AutoSize = True
        Me.Labnet.Location = New System.Drawing.Point(73, 16)
        Me.Labnet.Name = "Labnet"
        Me.Labnet.Size = New System.Drawing.Size(77, 12)
        Me.Labnet.TabIndex = 8
        Me.Labnet.Text = "字符连接文件"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(102, 161)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 24)
        Me.Button2.TabIndex = 20
        Me.Button2.Text = "测试连接"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Butnet)
        Me.GroupBox2.Controls.Add(Me.Labnet)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 118)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(303, 37)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "字符连接文件访问"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 191)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(305, 33)
        Me.Label2.TabIndex = 22
        Me.Label2.Text = "连接信息"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(192, 161)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(99, 24)
        Me.Button1.TabIndex = 23
        Me.Button1.Text = "保存连接"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Butdbase
        '
        Me.Butdbase.Location = New System.Drawing.Point(11, 161)
        Me.Butdbase.Name = "Butdbase"
        Me.Butdbase.Size = New System.Drawing.Size(76, 24)
        Me.Butdbase.TabIndex = 24
        Me.Butdbase.Text = "新建数据库"
        Me.Butdbase.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.AutoPopDelay = 9000
        Me.ToolTip1.InitialDelay = 100
        Me.ToolTip1.ReshowDelay = 100
        '
        'ServerForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(321, 229)
        Me.Controls.Add(Me.Butdbase)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Rad4)
        Me.Controls.Add(Me.Rad1)
        Me.Name = "ServerForm"
        Me.Text = "服务器"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Rad4 As System.Windows.Forms.RadioButton
    Friend WithEvents Rad1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Texpaw As System.Windows.Forms.TextBox
    Friend WithEvents Texuse As System.Windows.Forms.TextBox
    Friend WithEvents Labpw As System.Windows.Forms.Label
    Friend WithEvents Labuse As System.Windows.Forms.Label
    Friend WithEvents Butnet As System.Windows.Forms.Button
    Friend WithEvents Labnet As System.Windows.Forms.Label
    Friend WithEvents Tex1 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Butdbase As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
End Class
