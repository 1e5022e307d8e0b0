Imports System.Data.SqlClient
Imports xscqxt.SqlDataProvider

Public Class Pwform

    Private Sub Butsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsave.Click
        ' 与登录窗口一样去掉首尾空格；usestr.密码 存的是 admpete 编码后的密码，登录时也这样比较。
        Dim oldpaw As String = Texpaw.Text.Trim
        Dim newpaw As String = Texpaw1.Text.Trim
        ' use.paword holds the trimmed plain text, not the encoded value, so the old password is
        ' checked in memory without a query.
        If oldpaw <> use.paword Then
            MsgBox("原密码不正确！")
            Texpaw.Focus()
        ElseIf newpaw = "" Then
            MsgBox("请输入新密码！")
            Texpaw1.Focus()
        ElseIf newpaw <> Texpaw2.Text.Trim Then
            MsgBox("两次输入的新密码不一样！")
            Texpaw2.Focus()
        Else
            Dim mynum As Integer = -1
            Try
                Dim db As New SqlDatabase(myCnn, "usestr")
                ' Only the admpete result reaches the database; a non-numeric use.id makes CInt
                ' throw, which the Catch reports, and mynum stays -1.
                Dim pars() As SqlParameter = {New SqlParameter("@pword", admpete(newpaw)), New SqlParameter("@id", CInt(use.id))}
                mynum = db.ExecuteNonQuery("UPDATE usestr SET 密码=@pword WHERE ID=@id", CommandType.Text, pars)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
            ' Zero rows (no matching ID) and -1 (an exception) both report failure and leave
            ' use.paword unchanged.
            If mynum > 0 Then
                ' It is updated only after the row is written, so later checks in this session
                ' expect the new password.
                use.paword = newpaw
                MsgBox("密码修改成功！下次登录请使用新密码。")
                Me.Close()
            Else
                MsgBox("密码修改失败！")
            End If
        End If
    End Sub

    Private Sub Butcolse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butcolse.Click
        Me.Close()
    End Sub
End Class
