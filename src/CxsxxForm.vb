Imports System.Data.SqlClient
Imports xscqxt.SqlDataProvider

Public Class CxsxxForm

    ' KqForm 每次都用 ShowDialog 打开同一个默认实例，所以在每次显示时（而不是只在第一次 Load 时）读取。
    Private Sub CxsxxForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        ' Hiding the form also raises VisibleChanged, and this exit limits the query to the moment
        ' the form becomes visible.
        If Not Me.Visible Then Exit Sub
        TextBox1.Text = ""
        Me.Text = "学生信息 " & xxxh
        Dim dt As DataTable = Nothing
        Try
            Dim db As New SqlDatabase(myCnn, "stutable")
            ' xxxh and xxbj are shared values set before the dialog opens, and both must match, so
            ' a number stored under another class finds nothing.
            Dim pars() As SqlParameter = {New SqlParameter("@xh", xxxh), New SqlParameter("@bj", xxbj)}
            Dim ds As DataSet = db.FillDataset("SELECT * FROM stutable WHERE 学号=@xh AND 班级=@bj", CommandType.Text, pars)
            If ds.Tables.Count > 0 Then dt = ds.Tables(0)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' A failed query leaves dt as Nothing, so the not-found message follows the error message.
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            TextBox1.Text = "没有找到学号为 " & xxxh & " 的学生（" & xxbj & "）"
            MsgBox("没有找到学号为 " & xxxh & " 的学生！")
            Exit Sub
        End If
        ' 每一列一行：列名：值（升级数据库增加的父母字段也在其中）。
        Dim s As String = ""
        Dim v As Object
        For Each col As DataColumn In dt.Columns
            ' Only the first matching row is shown, even if several rows share the number and
            ' class.
            v = dt.Rows(0)(col)
            If IsDBNull(v) Then
                v = ""
            ElseIf TypeOf v Is Date Then
                ' Dates drop their time part and show as year-month-day; every other type goes
                ' through CStr.
                v = CDate(v).ToString("yyyy-MM-dd")
            End If
            s = s & col.ColumnName & "：" & CStr(v) & hcf
        Next
        TextBox1.Text = s
        ' Putting the caret at the start keeps the first lines in view.
        TextBox1.SelectionStart = 0
    End Sub

    Private Sub Butcolse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butcolse.Click
        Me.Close()
    End Sub
End Class
