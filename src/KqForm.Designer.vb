<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KqForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KqForm))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Labfh = New System.Windows.Forms.Label()
        Me.Labers = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Butnew = New System.Windows.Forms.Button()
        Me.Butcolse = New System.Windows.Forms.Button()
        Me.Butsave = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Combjc = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Comxq = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Comzc = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Combj = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Grid1 = New FlexCell.Grid()
        Me.ContextMenukq = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.Mencd = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mengk = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menbj = New System.Windows.Forms.ToolStripMenuItem()
        Me.Mensj = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menzt = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.xsxxMIt = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.ContextMenukq.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Labfh)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Labers)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Grid1)
        Me.SplitContainer1.Size = New System.Drawing.Size(830, 521)
        Me.SplitContainer1.SplitterDistance = 154
        Me.SplitContainer1.TabIndex = 0
        '
        'Labfh
        '
        Me.Labfh.AutoSize = True
        Me.Labfh.Location = New System.Drawing.Point(17, 298)
        Me.Labfh.Name = "Labfh"
        Me.Labfh.Size = New System.Drawing.Size(53, 12)
        Me.Labfh.TabIndex = 7
        Me.Labfh.Text = "考勤标志"
        '
        'Labers
        '
        Me.Labers.AutoSize = True
        Me.Labers.Location = New System.Drawing.Point(17, 269)
        Me.Labers.Name = "Labers"
        Me.Labers.Size = New System.Drawing.Size(29, 12)
        Me.Labers.TabIndex = 6
        Me.Labers.Text = "人数"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Butnew)
        Me.GroupBox2.Controls.Add(Me.Butcolse)
        Me.GroupBox2.Controls.Add(Me.Butsave)
        Me.GroupBox2.Location = New System.Drawing.Point(3, 145)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(145, 121)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        '
        'Butnew
        '
        Me.Butnew.Location = New System.Drawing.Point(15, 53)
        Me.Butnew.Name = "Butnew"
        Me.Butnew.Size = New System.Drawing.Size(111, 27)
        Me.Butnew.TabIndex = 2
        Me.Butnew.Text = "刷新(&N)"
        Me.Butnew.UseVisualStyleBackColor = True
        '
        'Butcolse
        '
        Me.Butcolse.Location = New System.Drawing.Point(16, 86)
        Me.Butcolse.Name = "Butcolse"
        Me.Butcolse.Size = New System.Drawing.Size(111, 27)
        Me.Butcolse.TabIndex = 1
        Me.Butcolse.Text = "关闭(&C)"
        Me.Butcolse.UseVisualStyleBackColor = True
        '
        'Butsave
        '
        Me.Butsave.Location = New System.Drawing.Point(16, 20)
        Me.Butsave.Name = "Butsave"
        Me.Butsave.Size = New System.Drawing.Size(111, 27)
        Me.Butsave.TabIndex = 0
        Me.Butsave.Text = "保存(&S)"
        Me.Butsave.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Combjc)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Comxq)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Comzc)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Combj)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(145, 136)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 108)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "节次"
        '
        'Combjc
        '
        Me.Combjc.FormattingEnabled = True
        Me.Combjc.Location = New System.Drawing.Point(41, 105)
        Me.Combjc.Name = "Combjc"
        Me.Combjc.Size = New System.Drawing.Size(85, 20)
        Me.Combjc.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 76)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "星期"
        '
        'Comxq
        '
        Me.Comxq.FormattingEnabled = True
        Me.Comxq.Location = New System.Drawing.Point(41, 73)
        Me.Comxq.Name = "Comxq"
        Me.Comxq.Size = New System.Drawing.Size(85, 20)
        Me.Comxq.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "班级"
        '
        'Comzc
        '
        Me.Comzc.FormattingEnabled = True
        Me.Comzc.Location = New System.Drawing.Point(41, 48)
        Me.Comzc.Name = "Comzc"
        Me.Comzc.Size = New System.Drawing.Size(86, 20)
        Me.Comzc.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "周次"
        '
        'Combj
        '
        Me.Combj.FormattingEnabled = True
        Me.Combj.Location = New System.Drawing.Point(41, 22)
        Me.Combj.Name = "Combj"
        Me.Combj.Size = New System.Drawing.Size(86, 20)
        Me.Combj.TabIndex = 1
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(3, 3)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(666, 21)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Grid1
        '
        Me.Grid1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Grid1.CheckedImage = CType(resources.GetObject("Grid1.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid1.ContextMenuStrip = Me.ContextMenukq
        Me.Grid1.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Grid1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Grid1.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid1.Location = New System.Drawing.Point(1, 26)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.NullText = ""
        Me.Grid1.Size = New System.Drawing.Size(670, 494)
        Me.Grid1.TabIndex = 0
        Me.Grid1.UncheckedImage = CType(resources.GetObject("Grid1.UncheckedImage"), System.Drawing.Bitmap)
        '
        'ContextMenukq
        '
        Me.ContextMenukq.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Mencd, Me.Menzt, Me.Menbj, Me.Mensj, Me.Mengk, Me.ToolStripSeparator1, Me.xsxxMIt})
        Me.ContextMenukq.Name = "ContextMenukq"
        Me.ContextMenukq.Size = New System.Drawing.Size(153, 164)
        '
        'Mencd
        '
        Me.Mencd.Name = "Mencd"
        Me.Mencd.Size = New System.Drawing.Size(152, 22)
        Me.Mencd.Text = "迟到"
        '
        'Mengk
        '
        Me.Mengk.Name = "Mengk"
        Me.Mengk.Size = New System.Drawing.Size(152, 22)
        Me.Mengk.Text = "旷课"
        '
        'Menbj
        '
        Me.Menbj.Name = "Menbj"
        Me.Menbj.Size = New System.Drawing.Size(152, 22)
        Me.Menbj.Text = "病假"
        '
        'Mensj
        '
        Me.Mensj.Name = "Mensj"
        Me.Mensj.Size = New System.Drawing.Size(152, 22)
        Me.Mensj.Text = "事假"
        '
        'Menzt
        '
        Me.Menzt.Name = "Menzt"
        Me.Menzt.Size = New System.Drawing.Size(152, 22)
        Me.Menzt.Text = "早退"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(149, 6)
        '
        'xsxxMIt
        '
        Me.xsxxMIt.Name = "xsxxMIt"
        Me.xsxxMIt.Size = New System.Drawing.Size(152, 22)
        Me.xsxxMIt.Text = "查学生信息"
        '
        'KqForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(830, 521)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "KqForm"
        Me.Text = "考勤"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ContextMenukq.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Grid1 As FlexCell.Grid
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Comxq As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Comzc As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Combj As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Butcolse As System.Windows.Forms.Button
    Friend WithEvents Butsave As System.Windows.Forms.Button
    Friend WithEvents ContextMenukq As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents Mencd As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Mengk As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menbj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Mensj As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Menzt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Labers As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Combjc As System.Windows.Forms.ComboBox
    Friend WithEvents Butnew As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents xsxxMIt As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Labfh As System.Windows.Forms.Label
End Class
