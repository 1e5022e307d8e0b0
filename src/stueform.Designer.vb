<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class stueform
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(stueform))
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Gridxj = New FlexCell.Grid
        Me.Labrs = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.InExcelBut = New System.Windows.Forms.Button
        Me.OutexcelBut = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button18 = New System.Windows.Forms.Button
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TextBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.Gridxj)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Labrs)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label14)
        Me.SplitContainer1.Panel2.Controls.Add(Me.InExcelBut)
        Me.SplitContainer1.Panel2.Controls.Add(Me.OutexcelBut)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button4)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button17)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button18)
        Me.SplitContainer1.Size = New System.Drawing.Size(651, 427)
        Me.SplitContainer1.SplitterDistance = 353
        Me.SplitContainer1.TabIndex = 0
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.Location = New System.Drawing.Point(0, 2)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(647, 21)
        Me.TextBox1.TabIndex = 1
        Me.TextBox1.Text = "学生基本信息"
        Me.TextBox1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Gridxj
        '
        Me.Gridxj.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Gridxj.CheckedImage = CType(resources.GetObject("Gridxj.CheckedImage"), System.Drawing.Bitmap)
        Me.Gridxj.DefaultFont = New System.Drawing.Font("宋体", 9.0!)
        Me.Gridxj.DisplayRowNumber = True
        Me.Gridxj.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Gridxj.GridColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Gridxj.Location = New System.Drawing.Point(0, 23)
        Me.Gridxj.Name = "Gridxj"
        Me.Gridxj.NullText = ""
        Me.Gridxj.Size = New System.Drawing.Size(647, 325)
        Me.Gridxj.TabIndex = 0
        Me.Gridxj.UncheckedImage = CType(resources.GetObject("Gridxj.UncheckedImage"), System.Drawing.Bitmap)
        '
        'Labrs
        '
        Me.Labrs.AutoSize = True
        Me.Labrs.Location = New System.Drawing.Point(11, 17)
        Me.Labrs.Name = "Labrs"
        Me.Labrs.Size = New System.Drawing.Size(29, 12)
        Me.Labrs.TabIndex = 82
        Me.Labrs.Text = "人数"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(11, 39)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(173, 12)
        Me.Label14.TabIndex = 81
        Me.Label14.Text = "新增、删除、修改后保存有效！"
        '
        'InExcelBut
        '
        Me.InExcelBut.Location = New System.Drawing.Point(370, 6)
        Me.InExcelBut.Name = "InExcelBut"
        Me.InExcelBut.Size = New System.Drawing.Size(102, 23)
        Me.InExcelBut.TabIndex = 77
        Me.InExcelBut.Text = "从Excel导入"
        Me.InExcelBut.UseVisualStyleBackColor = True
        '
        'OutexcelBut
        '
        Me.OutexcelBut.Location = New System.Drawing.Point(370, 33)
        Me.OutexcelBut.Name = "OutexcelBut"
        Me.OutexcelBut.Size = New System.Drawing.Size(99, 23)
        Me.OutexcelBut.TabIndex = 76
        Me.OutexcelBut.Text = "导出Excel模板"
        Me.OutexcelBut.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(286, 33)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(75, 23)
        Me.Button4.TabIndex = 75
        Me.Button4.Text = "退出"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(200, 34)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(75, 23)
        Me.Button17.TabIndex = 74
        Me.Button17.Text = "保存"
        Me.Button17.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(200, 6)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 73
        Me.Button1.Text = "新增"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button18
        '
        Me.Button18.Location = New System.Drawing.Point(286, 6)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(75, 23)
        Me.Button18.TabIndex = 72
        Me.Button18.Text = "删除"
        Me.Button18.UseVisualStyleBackColor = True
        '
        'stueform
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(651, 427)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "stueform"
        Me.Text = "学生信息"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents Gridxj As FlexCell.Grid
    Friend WithEvents InExcelBut As System.Windows.Forms.Button
    Friend WithEvents OutexcelBut As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Labrs As System.Windows.Forms.Label
End Class
