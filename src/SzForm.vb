Imports System.IO
Imports xscqxt.SqlDataProvider
Imports System.Data.SqlClient
Imports System.Data
Imports FlexCell

Public Class SzForm
    Private sjmsg As String = ""

    ''' <summary>
    ''' Fills the settings form from the shared state. The week box starts at the stored week and
    ''' the next-week box at that week plus one. The term combo is filled with each distinct 学期
    ''' value already present in kqtable.
    ''' </summary>
    Private Sub SzForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            GroupBox1.Text = "设置年度 学期 周次 [" & nowdate & nowxq & "]"
            ' Falls back to nowxnd1 when no school year was set, so the label and Textxq never
            ' show an empty year.
            If nowxnd = "" Then nowxnd = nowxnd1
            Label2.Text = "当前学年度： " & nowxnd
            Numweeks.Value = mysz.zc
            TextBox1.Text = mysz.scho

            Textxq.Text = nowxnd
            Texsc.Text = mysz.zc + 1

            Dim mydata As SqlDatabase
            mydata = New SqlDatabase(myCnn, "kqtable")
            Dim da As SqlDataReader
            da = mydata.ExecuteReader("SELECT DISTINCT 学期 FROM kqtable")

            Comboxq.Items.Clear()
            ' Each distinct term becomes one combo item, which later feeds the delete filter in
            ' Button1_Click.
            Do While da.Read()
                Comboxq.Items.Add(da(0))
            Loop
            da.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button3.Click
        CleartableForm.Show()
    End Sub

    Private Sub Buttzc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttzc.Click
        ' Stores an offset, not the week itself: the calendar week of nowdate minus the chosen
        ' teaching week. For example, calendar week 10 with teaching week 3 stores 7.
        Dim intszc As Int32 = weekofyear(nowdate) - Numweeks.Value()
        Dim mstr1 As String = "select xm1 from sztable where xm1='周次'"
        Dim msts As String = "INSERT INTO sztable (xm1,su1) VALUES('周次'," & intszc & ")"
        Dim mstr As String = "UPDATE sztable SET su1=" & intszc & " where xm1='周次'"
        ' wtszotable receives a lookup, an insert and an update for the 周次 row. The in-memory
        ' mysz.zc changes only when it returns True.
        If wtszotable(mstr1, msts, mstr) Then
            mysz.zc = Numweeks.Value()
        End If
    End Sub

    Private Sub Butschool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butschool.Click
        Dim schstr As String = TextBox1.Text.Trim
        If schstr = "" Then
            MsgBox("请输入学校名！")
        Else
            Dim mstr As String
            Dim msts As String
            ' Single quotes are doubled before the name goes into the SQL text, while mysz.scho
            ' keeps the unescaped name.
            Dim schsql As String = schstr.Replace("'", "''")
            Dim mstr1 As String = "select xm1 from sztable where xm1='学校名'"
            msts = "INSERT INTO sztable (xm1,z1) VALUES('学校名','" & schsql & "')"
            mstr = "UPDATE sztable SET z1='" & schsql & "' where xm1='学校名'"

            If wtszotable(mstr1, msts, mstr) Then
                mysz.scho = schstr
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds one week's attendance sheet by copying every student's basic fields from stutable
    ''' into kqtable, then stamping the new rows with the week and term.
    ''' </summary>
    Private Sub Butkq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butkq.Click
        Dim mxm As String = "年级,班级,姓名,学号,性别"
        Dim mstrs(1) As String
        Dim mystr As String
        Dim mma As Integer
        Dim mynum As Integer = -1
        Dim zcnum As Integer
        If Not Integer.TryParse(Texsc.Text, zcnum) Then
            MsgBox("请输入周次")
            Exit Sub
        End If
        If Textxq.Text = "" Then
            MsgBox("请输入学期")
            Exit Sub
        End If
        Dim xqstr As String = Textxq.Text.Replace("'", "''")
        mstrs(0) = "INSERT INTO kqtable (" & mxm & ") SELECT " & mxm & " FROM stutable "
        ' The update finds rows through a null 周次, so it must run after the insert. It also stamps
        ' any other kqtable rows whose 周次 is still null.
        mstrs(1) = "UPDATE kqtable SET 周次=" & zcnum & ",学期='" & xqstr & "' WHERE 周次 is null "
        If MsgBox("你想生成第 " & Texsc.Text & " 周考勤表吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
        ' Counts rows already stored for this week and term. Any count above zero stops the run,
        ' so the same week is not generated twice.
        mystr = "select count(姓名) from kqtable where 周次 ='" & zcnum & "' and 学期='" & xqstr & "'"
        mma = 0
        Try
            Dim mysqldb As SqlDatabase
            mysqldb = New SqlDatabase(myCnn, "cjtable")
            mma = mysqldb.ExeScalar(mystr)
            If mma > 0 Then
                MsgBox("已经有第 " & Texsc.Text & " 的考勤，学生数 " & mma & "人")
                Exit Sub
            End If
            ' Both statements go to ExecuteNonQuery2 together. The success message halves the
            ' returned figure to show a per-student count for the two statements.
            mynum = mysqldb.ExecuteNonQuery2(mstrs)
            mysqldb = Nothing
            If mynum > 0 Then
                MsgBox("生成考勤表成功！" & mynum / 2 & " 人")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim delzc As Integer
        If Comboxq.Text = "" Then
            MsgBox("请选择要删除的学期")
            Exit Sub
        End If
        ' Deletion needs both a term picked from the combo and a whole-number week. Each is
        ' checked before the confirmation and password prompts.
        If Not Integer.TryParse(Textdel.Text, delzc) Then
            MsgBox("请选择要删除的周次")
            Exit Sub
        End If
        If MsgBox("删除后不可恢复，会将本学期本周次的考勤数据一同删除，是否进行删除操作", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        ' The typed text must equal use.paword exactly before any row is deleted.
        If InputBox("请输入用户密码") <> use.paword Then
            MsgBox("密码错误！")
            Exit Sub
        End If
        Dim mystr As String
        ' Removes every kqtable row that matches both the week and the term. Other weeks of the
        ' same term are kept.
        mystr = "delete from kqtable where 周次=" & delzc & " and 学期='" & Comboxq.Text.Replace("'", "''") & "'"
        Dim mynum As Integer
        Try
            Dim mysqld As SqlDatabase
            mysqld = New SqlDatabase(myCnn, "cjtable")
            mynum = mysqld.ExecuteNonQuery0(mystr)
            If mynum > 0 Then
                MsgBox("删除成功 " & mynum & " 人")
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ' 连接字符串加密
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Each connection part (server, user id, password) is encoded with jmstr before anything
        ' is written.
        Dim ipsstr As String = jmstr(fipstr)
        Dim useidstr As String = jmstr(fuseid)
        Dim pawstr As String = jmstr(fusepaw)
        Dim tempfile As String
        Dim mfileC As New System.Windows.Forms.SaveFileDialog
        mfileC.Filter = "连接字符文件 (*.ket)|*.ket"
        mfileC.RestoreDirectory = True
        mfileC.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        mfileC.FileName = "mynetkey"
        If mfileC.ShowDialog = DialogResult.Cancel Then Exit Sub
        tempfile = mfileC.FileName
        If tempfile = "" Then Exit Sub
        ' An existing file is never overwritten; the user has to choose a new name.
        If System.IO.File.Exists(tempfile) Then
            MsgBox("已经存在文件：" & tempfile)
            Exit Sub
        End If
        Try
            Dim myfile As StreamWriter
            myfile = System.IO.File.CreateText(tempfile)
            ' The file holds one encoded value per line, in the fixed order server, user id,
            ' password.
            myfile.WriteLine(ipsstr)
            myfile.WriteLine(useidstr)
            myfile.WriteLine(pawstr)
            myfile.Flush()
            myfile.Close()
            MsgBox("生成字符连接文件成功！" & hcf & hcf & tempfile)

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Reverses jmstr's shift by taking the character two places earlier in the same alphabet. If
    ''' any step throws, the empty Catch lets the function return Nothing.
    ''' </summary>
    Private Function jmstr1(ByVal ips As String) As String
        Dim bstr As String = "d6ED7Zj2qQiWNhSofJXC13Mtyc8rebVLPmRKGnF.Ivlx0T:YBs,HakgOU4wu95zAp******"
        Dim ahstr As String = ""
        Dim tstr1 As String = ""
        Dim tj As Integer = 2
        Dim iy As Integer = 0

        Try
            For I = 0 To ips.Length - 1
                tstr1 = ips.Substring(I, 1)
                iy = bstr.IndexOf(tstr1)
                ahstr = ahstr + bstr.Substring(iy - tj, 1)
            Next
            Return ahstr
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Encodes text character by character. Each character's position in bstr is found and the
    ''' character two places later is taken. Positions past the end wrap back by 13.
    ''' </summary>
    Private Function jmstr(ByVal ips As String) As String
        Dim bstr As String = "d6ED7Zj2qQiWNhSofJXC13Mtyc8rebVLPmRKGnF.Ivlx0T:YBs,HakgOU4wu95zAp******"
        Dim ahstr As String = ""
        Dim tstr1 As String = ""
        Dim tj As Integer = 2
        Dim iy As Integer = 0

        Try
            For I = 0 To ips.Length - 1
                tstr1 = ips.Substring(I, 1)
                iy = bstr.IndexOf(tstr1)
                ' With tj = 2, only the last two positions of bstr take the wrap branch.
                If iy + tj > bstr.Length - 1 Then
                    ahstr = ahstr + bstr.Substring(iy + tj - 13, 1)
                Else
                    ahstr = ahstr + bstr.Substring(iy + tj, 1)
                End If
            Next
            Return ahstr
        Catch
        End Try
    End Function
    ''' <summary>
    ''' Adds the column definitions in fe that table ta lacks, in one ALTER TABLE statement. It does
    ''' nothing when the table does not exist.
    ''' </summary>
    Public Sub addfel(ByVal ta As String, ByVal fe() As String, ByVal msgstr As String)
        Dim tab1 As String = ta
        If testtable(tab1) = False Then Exit Sub
        MsgBox(" 升级内容：" & msgstr)
        Dim db1 As SqlDatabase
        Dim str1 As String
        Dim dt1 As DataTable
        Dim da() As String
        db1 = New SqlDatabase(myCnn, tab1)
        ' Loads the whole table only to read its column names into da; the rows are cleared right
        ' after.
        str1 = "select * from " & tab1
        db1.sqlstrs = str1
        db1.getable()
        dt1 = db1.ds.Tables(0)
        ReDim da(dt1.Columns.Count - 1)
        For I As Integer = 0 To dt1.Columns.Count - 1
            da(I) = dt1.Columns(I).ColumnName
        Next
        dt1.Clear()
        dt1 = Nothing
        Try
            Dim adds As String
            Dim baddstr As String = "ALTER table " & tab1 & " add "
            Dim addstr As String = ""
            For I As Integer = fe.GetLowerBound(0) To fe.GetUpperBound(0)
                adds = getfename(fe(I))
                ' Compares only the name part of each definition, so a column that already exists
                ' is skipped whatever its type.
                If Not da.Contains(adds) Then
                    addstr += fe(I) + ","
                End If
            Next
            ' When every column already exists, no ALTER is sent and the user is told no upgrade
            ' is needed.
            If addstr = "" Then
                MsgBox(msgstr & " 已升级，不用升级！")
                Exit Sub
            End If
            ' Drops the trailing comma. For example, "a int,b int," becomes "a int,b int".
            addstr = addstr.Remove(addstr.Length() - 1)
            baddstr = baddstr + addstr
            db1.ExecuteNonQuery0(baddstr)
            ' sjmsg keeps growing across calls, so the caller clears it before starting a new
            ' upgrade run.
            sjmsg = sjmsg & msgstr & " 升级成功 " & vbCrLf
            MsgBox(sjmsg)

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            db1 = Nothing
        End Try
    End Sub
    Public Function testtable(ByVal name As String) As Boolean
        Dim myid As Integer = 0
        ' xtype 'u' limits the match to user tables named exactly as given. The name is
        ' quote-escaped first.
        Dim mystr1 As String = "select 1 from sysobjects where name = '" & Replace(name, "'", "''") & "' and xtype = 'u'"
        Try
            Dim dd As New SqlDatabase(myCnn, "sysusetable")
            Dim da As System.Data.SqlClient.SqlDataReader
            da = dd.ExecuteReader(mystr1)
            Do While da.Read()
                myid = myid + 1
            Loop
            ' Any returned row means the table exists. After an exception, the function shows the
            ' message and returns the default False.
            If myid > 0 Then Return True Else Return False
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function
    Public Function getfename(ByVal s As String) As String
        ' Returns the text before the first space, for example "父亲名 varchar(50)" gives "父亲名". With
        ' no space, or a space at position 0, it returns Nothing.
        Dim temps As Integer = s.IndexOf(" ")
        If temps > 0 And temps < s.Length Then
            Return s.Substring(0, temps)
        End If
    End Function

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        If MsgBox("你想升级数据库吗？如想升级请点击是，并在后面的对话框中都点 确定 ", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub

        ' The upgrade runs only after a Yes answer and the correct login password.
        Dim mystr As String = InputBox("请输入你的登录密码")
        If mystr <> use.paword Then
            MsgBox("密码不正确")
            Exit Sub
        End If
        ' Each entry is a full column definition; getfename takes its name from the text before
        ' the space.
        Dim ads() As String = {"父亲名 varchar(50)", "父亲电话 varchar(50)", _
                              "母亲名 varchar(50)", "母亲电话 varchar(50)"}
        ' Clears the accumulated upgrade message so this run reports only its own results.
        sjmsg = ""
        addfel("stutable", ads, "学生信息表增加父亲名，父亲电话，母亲名，母亲电话 字段")
    End Sub

    Private Sub Butclos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butclos.Click
        Me.Close()
    End Sub
End Class
