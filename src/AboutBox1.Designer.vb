<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AboutBox1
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
        Me.Labname = New System.Windows.Forms.Label()
        Me.Labver = New System.Windows.Forms.Label()
        Me.Labcopy = New System.Windows.Forms.Label()
        Me.Labcomp = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.ButOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Labname
        '
        Me.Labname.Location = New System.Drawing.Point(12, 12)
        Me.Labname.Name = "Labname"
        Me.Labname.Size = New System.Drawing.Size(330, 17)
        Me.Labname.TabIndex = 0
        Me.Labname.Text = "产品名称"
        Me.Labname.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Labver
        '
        Me.Labver.Location = New System.Drawing.Point(12, 38)
        Me.Labver.Name = "Labver"
        Me.Labver.Size = New System.Drawing.Size(330, 17)
        Me.Labver.TabIndex = 1
        Me.Labver.Text = "版本"
        Me.Labver.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Labcopy
        '
        Me.Labcopy.Location = New System.Drawing.Point(12, 64)
        Me.Labcopy.Name = "Labcopy"
        Me.Labcopy.Size = New System.Drawing.Size(330, 17)
        Me.Labcopy.TabIndex = 2
        Me.Labcopy.Text = "版权"
        Me.Labcopy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Labcomp
        '
        Me.Labcomp.Location = New System.Drawing.Point(12, 90)
        Me.Labcomp.Name = "Labcomp"
        Me.Labcomp.Size = New System.Drawing.Size(330, 17)
        Me.Labcomp.TabIndex = 3
        Me.Labcomp.Text = "公司名称"
        Me.Labcomp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(12, 116)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBox1.Size = New System.Drawing.Size(330, 90)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.TabStop = False
        Me.TextBox1.Text = "说明"
        '
        'ButOK
        '
        Me.ButOK.Location = New System.Drawing.Point(267, 215)
        Me.ButOK.Name = "ButOK"
        Me.ButOK.Size = New System.Drawing.Size(75, 23)
        Me.ButOK.TabIndex = 0
        Me.ButOK.Text = "确定(&O)"
        Me.ButOK.UseVisualStyleBackColor = True
        '
        'AboutBox1
        '
        Me.AcceptButton = Me.ButOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.ButOK
        Me.ClientSize = New System.Drawing.Size(354, 248)
        Me.Controls.Add(Me.ButOK)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Labcomp)
        Me.Controls.Add(Me.Labcopy)
        Me.Controls.Add(Me.Labver)
        Me.Controls.Add(Me.Labname)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AboutBox1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "关于"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Labname As System.Windows.Forms.Label
    Friend WithEvents Labver As System.Windows.Forms.Label
    Friend WithEvents Labcopy As System.Windows.Forms.Label
    Friend WithEvents Labcomp As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ButOK As System.Windows.Forms.Button
End Class
