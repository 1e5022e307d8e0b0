<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LlForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LlForm))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Labers = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Butcolse = New System.Windows.Forms.Button()
        Me.Butsave = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Cheall = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Combj = New System.Windows.Forms.ComboBox()
        Me.Chexq = New System.Windows.Forms.CheckedListBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Comzc = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Comxq = New System.Windows.Forms.ComboBox()
        Me.Grid1 = New FlexCell.Grid()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.Labfh = New System.Windows.Forms.Label()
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
        Me.SplitContainer1.BackColor = System.Drawing.SystemColors.Control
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
        Me.SplitContainer1.Panel2.Controls.Add(Me.Grid1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.TextBox1)
        Me.SplitContainer1.Size = New System.Drawing.Size(877, 627)
        Me.SplitContainer1.SplitterDistance = 207
        Me.SplitContainer1.TabIndex = 0
        '
        'Labers
        '
        Me.Labers.AutoSize = True
        Me.Labers.Location = New System.Drawing.Point(26, 360)
        Me.Labers.Name = "Labers"
        Me.Labers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labers.Size = New System.Drawing.Size(29, 12)
        Me.Labers.TabIndex = 7
        Me.Labers.Text = "人数"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Butcolse)
        Me.GroupBox2.Controls.Add(Me.Butsave)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 257)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(145, 100)
        Me.GroupBox2.TabIndex = 6
        Me.GroupBox2.TabStop = False
        '
        'Butcolse
        '
        Me.Butcolse.Location = New System.Drawing.Point(16, 58)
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
        Me.Butsave.Text = "浏览(&S)"
        Me.Butsave.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Cheall)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Combj)
        Me.GroupBox1.Controls.Add(Me.Chexq)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Comzc)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Comxq)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(145, 239)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'Cheall
        '
        Me.Cheall.AutoSize = True
        Me.Cheall.Location = New System.Drawing.Point(38, 115)
        Me.Cheall.Name = "Cheall"
        Me.Cheall.Size = New System.Drawing.Size(48, 16)
        Me.Cheall.TabIndex = 7
        Me.Cheall.Text = "全选"
        Me.Cheall.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Cheall.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "班级"
        '
        'Combj
        '
        Me.Combj.FormattingEnabled = True
        Me.Combj.Location = New System.Drawing.Point(35, 53)
        Me.Combj.Name = "Combj"
        Me.Combj.Size = New System.Drawing.Size(104, 20)
        Me.Combj.TabIndex = 5
        '
        'Chexq
        '
        Me.Chexq.FormattingEnabled = True
        Me.Chexq.Items.AddRange(New Object() {"星期一", "星期二", "星期三", "星期四", "星期五"})
        Me.Chexq.Location = New System.Drawing.Point(35, 133)
        Me.Chexq.Name = "Chexq"
        Me.Chexq.Size = New System.Drawing.Size(104, 100)
        Me.Chexq.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 144)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "星期"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(29, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "学期"
        '
        'Comzc
        '
        Me.Comzc.FormattingEnabled = True
        Me.Comzc.Location = New System.Drawing.Point(35, 85)
        Me.Comzc.Name = "Comzc"
        Me.Comzc.Size = New System.Drawing.Size(104, 20)
        Me.Comzc.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(29, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "周次"
        '
        'Comxq
        '
        Me.Comxq.FormattingEnabled = True
        Me.Comxq.Location = New System.Drawing.Point(35, 22)
        Me.Comxq.Name = "Comxq"
        Me.Comxq.Size = New System.Drawing.Size(104, 20)
        Me.Comxq.TabIndex = 1
        '
        'Grid1
        '
        Me.Grid1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Grid1.CheckedImage = CType(resources.GetObject("Grid1.CheckedImage"), System.Drawing.Bitmap)
        Me.Grid1.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Grid1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Grid1.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Grid1.Location = New System.Drawing.Point(3, 21)
        Me.Grid1.Name = "Grid1"
        Me.Grid1.NullText = ""
        Me.Grid1.Size = New System.Drawing.Size(658, 594)
        Me.Grid1.TabIndex = 3
        Me.Grid1.UncheckedImage = CType(resources.GetObject("Grid1.UncheckedImage"), System.Drawing.Bitmap)
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(0, 1)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(664, 21)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Labfh
        '
        Me.Labfh.AutoSize = True
        Me.Labfh.Location = New System.Drawing.Point(26, 388)
        Me.Labfh.Name = "Labfh"
        Me.Labfh.Size = New System.Drawing.Size(53, 12)
        Me.Labfh.TabIndex = 8
        Me.Labfh.Text = "考勤标志"
        '
        'LlForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(877, 627)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "LlForm"
        Me.Text = "浏览"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Comzc As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Comxq As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Butcolse As System.Windows.Forms.Button
    Friend WithEvents Butsave As System.Windows.Forms.Button
    Friend WithEvents Chexq As System.Windows.Forms.CheckedListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Combj As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Labers As System.Windows.Forms.Label
    Friend WithEvents Cheall As System.Windows.Forms.CheckBox
    Friend WithEvents Grid1 As FlexCell.Grid
    Friend WithEvents Labfh As System.Windows.Forms.Label
End Class
