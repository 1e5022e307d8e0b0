<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Pwform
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Texpaw = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Texpaw1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Texpaw2 = New System.Windows.Forms.TextBox()
        Me.Butsave = New System.Windows.Forms.Button()
        Me.Butcolse = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Texpaw)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Texpaw1)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Texpaw2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(240, 112)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "修改密码"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "原密码"
        '
        'Texpaw
        '
        Me.Texpaw.Location = New System.Drawing.Point(87, 20)
        Me.Texpaw.Name = "Texpaw"
        Me.Texpaw.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Texpaw.Size = New System.Drawing.Size(137, 21)
        Me.Texpaw.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "新密码"
        '
        'Texpaw1
        '
        Me.Texpaw1.Location = New System.Drawing.Point(87, 48)
        Me.Texpaw1.Name = "Texpaw1"
        Me.Texpaw1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Texpaw1.Size = New System.Drawing.Size(137, 21)
        Me.Texpaw1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 81)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "确认新密码"
        '
        'Texpaw2
        '
        Me.Texpaw2.Location = New System.Drawing.Point(87, 76)
        Me.Texpaw2.Name = "Texpaw2"
        Me.Texpaw2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.Texpaw2.Size = New System.Drawing.Size(137, 21)
        Me.Texpaw2.TabIndex = 5
        '
        'Butsave
        '
        Me.Butsave.Location = New System.Drawing.Point(96, 126)
        Me.Butsave.Name = "Butsave"
        Me.Butsave.Size = New System.Drawing.Size(75, 23)
        Me.Butsave.TabIndex = 1
        Me.Butsave.Text = "确定(&S)"
        Me.Butsave.UseVisualStyleBackColor = True
        '
        'Butcolse
        '
        Me.Butcolse.Location = New System.Drawing.Point(177, 126)
        Me.Butcolse.Name = "Butcolse"
        Me.Butcolse.Size = New System.Drawing.Size(75, 23)
        Me.Butcolse.TabIndex = 2
        Me.Butcolse.Text = "关闭(&C)"
        Me.Butcolse.UseVisualStyleBackColor = True
        '
        'Pwform
        '
        Me.AcceptButton = Me.Butsave
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(264, 160)
        Me.Controls.Add(Me.Butcolse)
        Me.Controls.Add(Me.Butsave)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "Pwform"
        Me.Text = "修改密码"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Texpaw As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Texpaw1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Texpaw2 As System.Windows.Forms.TextBox
    Friend WithEvents Butsave As System.Windows.Forms.Button
    Friend WithEvents Butcolse As System.Windows.Forms.Button
End Class
