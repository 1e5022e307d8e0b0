Imports xscqxt.SqlDataProvider

Public Class CleartableForm

    Private Sub Butsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsave.Click
        If MsgBox("将删除全部学生信息和考勤数据，删除后不可恢复，是否继续？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' The typed text is compared untrimmed with use.paword, so any surrounding spaces make the
        ' check fail.
        If InputBox("请输入用户密码") <> use.paword Then
            MsgBox("密码错误！")
            Exit Sub
        End If
        ' 两条语句在一个事务中执行；usestr 和 sztable 保留，管理员仍可登录。
        Dim mstrs() As String = {"DELETE FROM kqtable", "DELETE FROM stutable"}
        Dim mynum As Integer = 0
        Try
            Dim mysqldb As New SqlDatabase(myCnn, "kqtable")
            ' mynum receives the total row count that ExecuteNonQuery2 returns for both statements
            ' together.
            mynum = mysqldb.ExecuteNonQuery2(mstrs)
            ' 出错时 ExecuteNonQuery2 已显示信息、回滚并返回 -1；这里再查一次是否已清空。
            If mysqldb.ExeScalar("SELECT COUNT(*) FROM kqtable") + mysqldb.ExeScalar("SELECT COUNT(*) FROM stutable") > 0 Then
                MsgBox("清除失败，数据没有删除！")
            Else
                MsgBox("清除完成，共删除 " & mynum & " 条记录")
            End If
            mysqldb = Nothing
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' readnjbj runs whether the delete succeeded, failed or threw.
        readnjbj()
    End Sub

    Private Sub Butcolse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butcolse.Click
        Me.Close()
    End Sub
End Class
