Imports xscqxt.SqlDataProvider

Public Class ReguseForm
    Private Sub ButOK_Click(sender As System.Object, e As System.EventArgs) Handles ButOK.Click
        Dim sqlstr As String
        Dim sqlstr1 As String
        Dim data1 As Integer = -1
        Dim uname As String = Me.Texname.Text.Trim
        Dim upaw As String = Me.Texpaw.Text
        Dim utname As String = Me.Texname1.Text
        Dim ulxs As String = Me.Comblx.Text
        ' Checks run in this order and only the first failing one shows its message, so nothing is
        ' sent to the database until every field passes.
        If uname = "" Then
            MsgBox("请输入用户名！")
        ElseIf utname = "" Then
            MsgBox("请输入你的真实姓名！")
        ElseIf upaw = "" Then
            MsgBox("请输入密码！")
        ElseIf upaw <> Me.Texpaw1.Text Then
            MsgBox("两次输入的密码不一样！")
        ElseIf ulxs = "" Then
            MsgBox("请选择用户类型！")

        Else
            ' Each quote is doubled before being placed in the SQL literal, so a name like O'Neil
            ' becomes O''Neil.
            sqlstr = "select count(用户名) from usestr where 用户名='" & Replace(uname, "'", "''") & "'"
            ' The password is passed through admpete before being stored, and the review column is
            ' written as text False.
            sqlstr1 = "INSERT INTO usestr (用户名,密码,姓名,类型,审核) " & _
                              "VALUES('" & Replace(uname, "'", "''") & "','" & Replace(admpete(upaw), "'", "''") & "','" & _
                              Replace(utname, "'", "''") & "','" & Replace(ulxs, "'", "''") & "','" & "False " & "')"
            Dim data As Integer = 0
            Try

                Dim db As New SqlDatabase(myCnn, "cjtable")
                data = db.ExeScalar(sqlstr)

                If data > 0 Then
                    MsgBox("已经有第 " & Texname.Text & " 的用户，请重新换一个用户名")
                Else
                    ' data1 starts at -1, so the success message appears only when this insert ran
                    ' and reported affected rows.
                    data1 = db.ExecuteNonQuery0(sqlstr1)
                    db = Nothing
                End If
                If data1 > 0 Then
                    MsgBox("提交成功！，请等待管理员审核")
                End If
            Catch ex As Exception
                ' Any exception, including a failed query, shows this connection message followed
                ' by the exception text.
                MsgBox("与服务器连接失败，请在登录窗口/更多/服务器下，配置与服务器的连接")
                MsgBox(ex.Message)
            End Try
        End If
    End Sub

    Private Sub ReguseForm_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Comblx.Items.Clear()
        ' Only the first two uslxs entries are offered, and the first is preselected.
        Comblx.Items.Add(uslxs(0))
        Comblx.Items.Add(uslxs(1))
        If Comblx.Items.Count > 0 Then
            Comblx.SelectedIndex = 0
        End If
    End Sub

    Private Sub Butqs_Click(sender As System.Object, e As System.EventArgs) Handles Butqs.Click
        Me.Close()
    End Sub
End Class
