<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CleartableForm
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Butsave = New System.Windows.Forms.Button()
        Me.Butcolse = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(300, 36)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "一般在初次使用软件时使用，会清除所有数据，请谨慎！" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "（学生信息和考勤数据，用户和设置保留）"
        '
        'Butsave
        '
        Me.Butsave.Location = New System.Drawing.Point(110, 62)
        Me.Butsave.Name = "Butsave"
        Me.Butsave.Size = New System.Drawing.Size(122, 24)
        Me.Butsave.TabIndex = 1
        Me.Butsave.Text = "清除所有数据(&D)"
        Me.Butsave.UseVisualStyleBackColor = True
        '
        'Butcolse
        '
        Me.Butcolse.Location = New System.Drawing.Point(238, 62)
        Me.Butcolse.Name = "Butcolse"
        Me.Butcolse.Size = New System.Drawing.Size(74, 24)
        Me.Butcolse.TabIndex = 2
        Me.Butcolse.Text = "关闭(&C)"
        Me.Butcolse.UseVisualStyleBackColor = True
        '
        'CleartableForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Butcolse
        Me.ClientSize = New System.Drawing.Size(324, 98)
        Me.Controls.Add(Me.Butcolse)
        Me.Controls.Add(Me.Butsave)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CleartableForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "清除所有数据"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Butsave As System.Windows.Forms.Button
    Friend WithEvents Butcolse As System.Windows.Forms.Button
End Class
