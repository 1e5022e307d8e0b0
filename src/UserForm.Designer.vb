<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UserForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UserForm))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Griduse = New FlexCell.Grid()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ChecAll = New System.Windows.Forms.CheckBox()
        Me.CheBoxbj = New System.Windows.Forms.CheckedListBox()
        Me.Butsc = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Butexit = New System.Windows.Forms.Button()
        Me.Butdel = New System.Windows.Forms.Button()
        Me.Butsave = New System.Windows.Forms.Button()
        Me.QbRaBut = New System.Windows.Forms.RadioButton()
        Me.WshRaBut = New System.Windows.Forms.RadioButton()
        Me.YshRaBut = New System.Windows.Forms.RadioButton()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Griduse)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(714, 456)
        Me.SplitContainer1.SplitterDistance = 561
        Me.SplitContainer1.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(3, 2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(561, 21)
        Me.TextBox1.TabIndex = 3
        Me.TextBox1.Text = "用户表"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Griduse
        '
        Me.Griduse.CheckedImage = CType(resources.GetObject("Griduse.CheckedImage"), System.Drawing.Bitmap)
        Me.Griduse.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Griduse.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Griduse.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Griduse.Location = New System.Drawing.Point(0, 22)
        Me.Griduse.Name = "Griduse"
        Me.Griduse.NullText = ""
        Me.Griduse.Size = New System.Drawing.Size(561, 429)
        Me.Griduse.TabIndex = 0
        Me.Griduse.UncheckedImage = CType(resources.GetObject("Griduse.UncheckedImage"), System.Drawing.Bitmap)
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.ChecAll)
        Me.GroupBox2.Controls.Add(Me.CheBoxbj)
        Me.GroupBox2.Controls.Add(Me.Butsc)
        Me.GroupBox2.Location = New System.Drawing.Point(5, 226)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(141, 218)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "自动生成用户"
        '
        'ChecAll
        '
        Me.ChecAll.AutoSize = True
        Me.ChecAll.Location = New System.Drawing.Point(11, 19)
        Me.ChecAll.Name = "ChecAll"
        Me.ChecAll.Size = New System.Drawing.Size(48, 16)
        Me.ChecAll.TabIndex = 12
        Me.ChecAll.Text = "全选"
        Me.ChecAll.UseVisualStyleBackColor = True
        '
        'CheBoxbj
        '
        Me.CheBoxbj.ColumnWidth = 50
        Me.CheBoxbj.FormattingEnabled = True
        Me.CheBoxbj.Location = New System.Drawing.Point(8, 44)
        Me.CheBoxbj.MultiColumn = True
        Me.CheBoxbj.Name = "CheBoxbj"
        Me.CheBoxbj.Size = New System.Drawing.Size(126, 164)
        Me.CheBoxbj.TabIndex = 11
        '
        'Butsc
        '
        Me.Butsc.Location = New System.Drawing.Point(62, 15)
        Me.Butsc.Name = "Butsc"
        Me.Butsc.Size = New System.Drawing.Size(64, 23)
        Me.Butsc.TabIndex = 10
        Me.Butsc.Text = "生成"
        Me.Butsc.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Butexit)
        Me.GroupBox1.Controls.Add(Me.Butdel)
        Me.GroupBox1.Controls.Add(Me.Butsave)
        Me.GroupBox1.Controls.Add(Me.QbRaBut)
        Me.GroupBox1.Controls.Add(Me.WshRaBut)
        Me.GroupBox1.Controls.Add(Me.YshRaBut)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(141, 217)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "审核"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(15, 179)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(117, 26)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "删除、审核等操作后，保存有效！"
        '
        'Butexit
        '
        Me.Butexit.Location = New System.Drawing.Point(26, 140)
        Me.Butexit.Name = "Butexit"
        Me.Butexit.Size = New System.Drawing.Size(83, 23)
        Me.Butexit.TabIndex = 10
        Me.Butexit.Text = "退出"
        Me.Butexit.UseVisualStyleBackColor = True
        '
        'Butdel
        '
        Me.Butdel.Location = New System.Drawing.Point(26, 111)
        Me.Butdel.Name = "Butdel"
        Me.Butdel.Size = New System.Drawing.Size(83, 23)
        Me.Butdel.TabIndex = 9
        Me.Butdel.Text = "删除"
        Me.Butdel.UseVisualStyleBackColor = True
        '
        'Butsave
        '
        Me.Butsave.Location = New System.Drawing.Point(26, 84)
        Me.Butsave.Name = "Butsave"
        Me.Butsave.Size = New System.Drawing.Size(83, 23)
        Me.Butsave.TabIndex = 8
        Me.Butsave.Text = "保存"
        Me.Butsave.UseVisualStyleBackColor = True
        '
        'QbRaBut
        '
        Me.QbRaBut.AutoSize = True
        Me.QbRaBut.Location = New System.Drawing.Point(26, 54)
        Me.QbRaBut.Name = "QbRaBut"
        Me.QbRaBut.Size = New System.Drawing.Size(71, 16)
        Me.QbRaBut.TabIndex = 6
        Me.QbRaBut.TabStop = True
        Me.QbRaBut.Text = "全部用户"
        Me.QbRaBut.UseVisualStyleBackColor = True
        '
        'WshRaBut
        '
        Me.WshRaBut.AutoSize = True
        Me.WshRaBut.Location = New System.Drawing.Point(26, 37)
        Me.WshRaBut.Name = "WshRaBut"
        Me.WshRaBut.Size = New System.Drawing.Size(83, 16)
        Me.WshRaBut.TabIndex = 5
        Me.WshRaBut.TabStop = True
        Me.WshRaBut.Text = "未申核用户"
        Me.WshRaBut.UseVisualStyleBackColor = True
        '
        'YshRaBut
        '
        Me.YshRaBut.AutoSize = True
        Me.YshRaBut.Location = New System.Drawing.Point(26, 19)
        Me.YshRaBut.Name = "YshRaBut"
        Me.YshRaBut.Size = New System.Drawing.Size(83, 16)
        Me.YshRaBut.TabIndex = 1
        Me.YshRaBut.TabStop = True
        Me.YshRaBut.Text = "已审核用户"
        Me.YshRaBut.UseVisualStyleBackColor = True
        '
        'UserForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(714, 456)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "UserForm"
        Me.Text = "用户管理"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Griduse As FlexCell.Grid
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents CheBoxbj As System.Windows.Forms.CheckedListBox
    Friend WithEvents Butsc As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Butexit As System.Windows.Forms.Button
    Friend WithEvents Butdel As System.Windows.Forms.Button
    Friend WithEvents Butsave As System.Windows.Forms.Button
    Friend WithEvents QbRaBut As System.Windows.Forms.RadioButton
    Friend WithEvents WshRaBut As System.Windows.Forms.RadioButton
    Friend WithEvents YshRaBut As System.Windows.Forms.RadioButton
    Friend WithEvents ChecAll As System.Windows.Forms.CheckBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
End Class
