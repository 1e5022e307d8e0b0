Imports System.Data
Imports System
Imports System.IO
Imports System.Linq
Imports System.Windows.Forms
Imports System.Text
Imports System.Data.SqlClient

Public Class ServerForm
    Dim fipstrn As String = ""
    Dim fuseidn As String = ""
    Dim fusepawn As String = ""
    ''' <summary>
    ''' True only after the most recent connection test opened successfully; Button1_Click refuses
    ''' to save while it is False.
    ''' </summary>
    Dim netace As Boolean = False
    ''' <summary>
    ''' Chooses where the server, user and password come from, builds the connection string into
    ''' myCnn and tries to open it. If Rad1 is checked the three text boxes are used. If Rad4 is
    ''' checked the values imported from a .ket file are used. If neither is checked, fipstr, fuseid
    ''' and fusepaw keep whatever ServerForm_Load or Butnet_Click last put in them.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim demoCnn As SqlConnection
        Dim message As String = ""
        If Rad1.Checked = True Then
            Dim msg5 As String
            msg5 = "ip地址  为sqlserver服务器电脑的ip和端口号（一般为1433）" & hcf & hcf
            msg5 = msg5 & "用户名和密码  这是你在安装sqlserver 时设置的用户名和密码 " & hcf & hcf
            msg5 = msg5 & "用户名一般是：sa" & hcf & hcf
            msg5 = msg5 & "请输入完整后测试连接" & hcf & hcf
            msg5 = msg5 & "是否测试连接？"
            ' Answering No leaves the earlier values and the earlier test result untouched.
            If MsgBox(msg5, MsgBoxStyle.YesNo) = MsgBoxResult.No Then
                Exit Sub
            End If

            fipstr = Tex1.Text
            fuseid = Texuse.Text
            fusepaw = Texpaw.Text
        End If
        If Rad4.Checked = True Then
            fipstr = fipstrn
            fuseid = fuseidn
            fusepaw = fusepawn
        End If
        ' Cleared before every attempt, so a failed test after an earlier success blocks saving
        ' again.
        netace = False
        ' myCnn is reused by later database work on this form, so a test also changes the string
        ' that work connects with.
        myCnn = "Data Source=tcp:" & fipstr & ";Initial Catalog =studkq.mdf;User Id =" & fuseid & ";Password =" & fusepaw & ";"
        demoCnn = New SqlConnection(myCnn)
        Try
            ' The Finally block always replaces this text with the version and state, or with the
            ' failure message.
            Label2.Text = "正在试连接中.......，请稍等，过会出现连接是否成功的提示。"
            demoCnn.Open()
            message = "服务器版本：" + demoCnn.ServerVersion + vbCrLf
            message = message + "连接状态：" + demoCnn.State.ToString() + vbCrLf

            netace = True
        Catch ex As Exception
            message = "连接失败" + vbCrLf + ex.Message + vbCrLf
            MsgBox(ex.Message)
        Finally
            ' Runs whether or not Open succeeded; the SqlConnection is closed in both cases.
            demoCnn.Close()
            Label2.Text = message
        End Try

    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If netace = False Then
            MsgBox("测试连接成功后，再保存！")
            Exit Sub
        End If
        savsver()
    End Sub
    ''' <summary>
    ''' Asks for confirmation, then requires a non-empty password and IP; the user id may be empty.
    ''' It writes the three values with SaveSetting under the keys that ServerForm_Load reads back.
    ''' Any failure while saving is swallowed with no message.
    ''' </summary>
    Private Sub savsver()
        If MsgBox("你想修改服务器连接设置吗,如果你现在使用正常，修改后可能出现异常，请不要轻易修改！" & vbCrLf & "不修改请选择 否", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
            Exit Sub
        End If
        If fusepaw = "" Then
            MsgBox("没有输入密码，请先输入！")
            Exit Sub
        End If
        If fipstr = "" Then
            MsgBox("没有输入IP，请先输入！")
            Exit Sub
        End If
        Try
            SaveSetting("xskq", "myserver", "myip", fipstr)
            SaveSetting("xskq", "myserver", "myuse", fuseid)
            SaveSetting("xskq", "myserver", "mypaw", fusepaw)
            MsgBox("保存成功！，你可以在登录窗口中登录本软件了。")
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Always assigns the saved values to the working fields, even empty ones. Only non-empty
    ''' values overwrite the text boxes, so empty settings leave the designer text in place.
    ''' </summary>
    Private Sub ServerForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        fipstr = GetSetting("xskq", "myserver", "myip", "")
        fuseid = GetSetting("xskq", "myserver", "myuse", "")
        fusepaw = GetSetting("xskq", "myserver", "mypaw", "")
        If (fipstr <> "") Then
            Tex1.Text = fipstr
        End If
        If (fuseid <> "") Then
            Texuse.Text = fuseid
        End If
        If (fusepaw <> "") Then
            Texpaw.Text = fusepaw
        End If

    End Sub

    ''' <summary>
    ''' Reads the first three lines of the chosen .ket file as IP, user and password. Each line is
    ''' passed through jmstr1 and stored both as the imported values and as the working values.
    ''' </summary>
    Private Sub Butnet_Click(sender As Object, e As EventArgs) Handles Butnet.Click
        Dim kfd1 As New OpenFileDialog()
        Dim filen As String = ""
        kfd1.Filter = "连接字符文件 (*.ket)|*.ket"
        kfd1.RestoreDirectory = True
        If kfd1.ShowDialog() = DialogResult.Cancel Then
            Exit Sub
        End If
        filen = kfd1.FileName
        If filen = "" Then Exit Sub
        Dim strline1, strline2, strline3 As String
        strline1 = "" : strline2 = "" : strline3 = ""

        ' If the file has fewer than three lines, ReadLine gives Nothing. jmstr1 then fails on
        ' ips.Length inside its Try and returns Nothing.
        Dim sr As StreamReader = File.OpenText(filen)
        strline1 = sr.ReadLine()
        strline2 = sr.ReadLine()
        strline3 = sr.ReadLine()
        sr.Close()
        fipstrn = jmstr1(strline1)
        fuseidn = jmstr1(strline2)
        fusepawn = jmstr1(strline3)
        ' The working values change immediately, so the next test uses the imported values even
        ' when Rad1 is checked and the text boxes differ.
        fipstr = fipstrn
        fuseid = fuseidn
        fusepaw = fusepawn
        Dim msg8 As String = "连接字符文件导入成功，请点击[测试连接]按钮，如显示连接成功，" & vbCrLf & "再点击[保存连接]，保存连接，以后可直接登录。"
        msg8 = msg8 + hcf & hcf & fipstr & hcf & fuseid & hcf & fusepaw
        MsgBox(msg8)
    End Sub
    ''' <summary>
    ''' Opens a connection to the master catalog to confirm the server is reachable and closes it
    ''' again. It then sends Create Database studkq through SqlDataProvider.SqlDatabase using the
    ''' same myCnn. Any error is shown in a message box.
    ''' </summary>
    Public Sub gretdbase()
        Dim demoCnn As SqlConnection
        Dim mstrConnection As String
        Dim mstrdbase As String
        mstrConnection = ""
        mstrdbase = "studkq"
        Dim mstrcreatedbase As String = "master"
        mstrConnection = "select Name from dbo.sysdatabases where Name = 'studkq';"
        ' Overwrites the shared myCnn with a master-catalog string that later callers will see.
        myCnn = "Data Source=tcp:" & fipstr & ";Initial Catalog =" & mstrcreatedbase & ".mdf;User Id =" & fuseid & ";Password =" & fusepaw & " ;"
        demoCnn = New SqlConnection(myCnn)
        Try
            demoCnn.Open()
            If demoCnn.State = ConnectionState.Closed Then
                MsgBox("数据库打开失败")
                Exit Sub
            End If

            demoCnn.Close()
            mstrConnection = "select COUNT(Name) from dbo.sysdatabases where Name = '" & mstrdbase & "';"
            Dim mysql1 As New SqlDataProvider.SqlDatabase(myCnn, "databases")
            mstrConnection = "Create Database " & mstrdbase & ";"
            mysql1.ExecuteNonQuery0(mstrConnection)
            MsgBox("数据库已创建。")
        Catch Ex As Exception
            MsgBox(Ex.Message)
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Replaces myCnn with a local attach string. It then creates each of four tables only if
    ''' testtable says it is absent, and lists the created ones in the final message. Tables that
    ''' already exist are left as they are, whatever their columns.
    ''' </summary>
    Public Sub geratetables()
        myCnn = "Data Source=.\;AttachDbFilename=D:\mydata\studkq.mdf;Integrated Security=True"
        Dim flag As Boolean = True
        Dim mystr1, zqnum As String
        Dim periodic() As String = {"一", "二", "三", "四", "五"}
        mystr1 = "ID bigint identity (1,1) primary key,姓名 varchar(50) NOT NULL,学号 varchar(50) NOT NULL,性别 varchar(50),年级 varchar(50),班级 varchar(50),学期 varchar(60),周次 int,"
        zqnum = ""
        ' Adds one varchar(10) column for every pair of day label and jc entry, named by joining
        ' the two. With 8 entries in jc this gives 5 × 8 = 40 columns.
        For Each z1 As String In periodic
            For Each jn As String In jc
                zqnum = zqnum + z1 + jn + " varchar(10),"
            Next
        Next
        ' Drops the trailing comma. If jc is empty, zqnum is empty and Substring(0, -1) throws,
        ' which the outer Catch never sees because this runs before Try.
        zqnum = zqnum.Substring(0, zqnum.Length - 1)
        mystr1 = mystr1 & zqnum
        Dim mstrt1 As String = "ID int  identity (1,1) primary key,姓名 varchar(50) NOT NULL,学号 varchar(50) NOT NULL,性别 varchar(50),年级 varchar(50),班级 varchar(50),出生日期 smalldatetime,住址 varchar(150)"
        Dim mstrt3 As String = "ID int  identity (1,1) primary key,用户名 varchar(50) NOT NULL,密码 varchar(50) NOT NULL,姓名 varchar(50),审核 bit,单位 varchar(50),类型 varchar(50),备注 varchar(150)"
        Dim mstrt4 As String = "ID int  identity (1,1) primary key,xm1 varchar(50),xm2 varchar(50),z1 varchar(50),z2 varchar(50),z3 varchar(150),z4 varchar(MAX),z5 varchar(MAX),su1 int,su2 int,dt1 smalldatetime,dt2 smalldatetime"
        Dim mysql1 As New SqlDataProvider.SqlDatabase(myCnn, "sysusetable")
        Dim tablename As String = ""
        Try
            Dim num1 As Integer = 0
            Dim tablen As String
            Dim strProc As String = "kqtable"
            tablen = ""
            ' If testtable itself fails it shows the error and returns False, so a create is still
            ' attempted and may fail in turn.
            flag = testtable(strProc)
            tablen = "create table " & strProc & "(" & mystr1 & ")"
            If flag = False Then
                num1 = mysql1.ExecuteNonQuery0(tablen)
                tablename = tablename & "考勤表" & hcf
            End If
            strProc = "stutable"
            tablen = "create table " & strProc & "(" & mstrt1 & ")"
            flag = testtable(strProc)
            If flag = False Then
                num1 = mysql1.ExecuteNonQuery0(tablen)
                tablename = tablename & "学生信息表" & hcf
            End If
            strProc = "usestr"
            tablen = "create table " & strProc & "(" & mstrt3 & ")"
            flag = testtable(strProc)
            If flag = False Then
                num1 = mysql1.ExecuteNonQuery0(tablen)
                tablename = tablename & "用户表" & hcf
            End If
            strProc = "sztable"
            tablen = "create table " & strProc & "(" & mstrt4 & ")"
            flag = testtable(strProc)
            If flag = False Then
                num1 = mysql1.ExecuteNonQuery0(tablen)
                tablename = tablename & "系统设置表" & hcf
            End If

            ' Both accounts are seeded together, and only when no row has the user name admin.
            ' Deleting only the second account therefore never recreates it.
            tablen = "select count(用户名) from usestr where 用户名 = 'admin'"
            Dim zcnum As Integer
            zcnum = mysql1.ExeScalar(tablen)

            If zcnum < 1 Then
                Dim psw1 As String
                Dim msg1 As String
                ' The password is stored as the output of admpete, with single quotes doubled so
                ' the SQL literal stays intact.
                psw1 = admpete("teacher66")
                msg1 = "INSERT INTO usestr (用户名,密码,姓名,审核,类型,单位) VALUES('admin','" & Replace(psw1, "'", "''") & "','管理员','True','管理员','考勤管理')"
                num1 = mysql1.ExecuteNonQuery0(msg1)
                psw1 = admpete("pellenex666")
                msg1 = "INSERT INTO usestr (用户名,密码,姓名,审核,类型,单位) VALUES('adminstr','" & Replace(psw1, "'", "''") & "','管理员','True','管理员','考勤管理')"
                num1 = mysql1.ExecuteNonQuery0(msg1)
            End If
            MsgBox("数据表创建成功！" & hcf & tablename)
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            mysql1 = Nothing
        End Try
    End Sub
    Public Sub deltable()

    End Sub

    Private Sub Labnet_Click(sender As Object, e As EventArgs) Handles Labnet.Click
        deltable()
    End Sub

    ''' <summary>
    ''' Passes a fixed sample through admpete, passes that result through jkmpete, and shows both
    ''' outputs.
    ''' </summary>
    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        Dim imsg1 As String = "abc1234567"
        Dim oimsg1 As String
        Dim omsg2 As String
        oimsg1 = admpete(imsg1)
        omsg2 = jkmpete(oimsg1)
        MsgBox(oimsg1 & hcf & omsg2)

    End Sub

    ''' <summary>
    ''' Keeps exactly one of the two group boxes enabled, following Rad1.
    ''' </summary>
    Private Sub Rad1_CheckedChanged(sender As Object, e As EventArgs) Handles Rad1.CheckedChanged
        GroupBox1.Enabled = Rad1.Checked
        GroupBox2.Enabled = Not (Rad1.Checked)
    End Sub
    ''' <summary>
    ''' Replaces each character with the one two positions earlier in jmips. For example, a
    ''' character found at position 10 becomes the one at position 8. If a character is missing
    ''' (IndexOf gives -1) or found at position 0 or 1, Substring throws. The Catch then discards
    ''' all partial output and the function returns Nothing.
    ''' </summary>
    Private Function jmstr1(ips As String) As String
        Dim jmips As String = "d6ED7Zj2qQiWNhSofJXC13Mtyc8rebVLPmRKGnF.Ivlx0T:YBs,HakgOU4wu95zAp******"
        Dim strouts As String = ""

        Dim s1 As String = ""
        Dim n1 As Integer = 2
        Dim id1 As Integer = 0
        Try
            For i1 = 0 To ips.Length - 1
                s1 = ips.Substring(i1, 1)
                ' IndexOf returns the first match, so a character repeated in jmips always maps
                ' from its first position.
                id1 = jmips.IndexOf(s1)
                strouts = strouts + jmips.Substring(id1 - n1, 1)
            Next
            jmstr1 = strouts
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Shifts each character two positions later in jmips. When index + 2 passes the last position,
    ''' it takes the character at index + 2 − 13 instead. A character not in jmips has index -1 and
    ''' maps to position 1. Any failure returns Nothing.
    ''' </summary>
    Private Function jmstr(ips As String) As String
        Dim jmips As String = "d6ED7Zj2qQiWNhSofJXC13Mtyc8rebVLPmRKGnF.Ivlx0T:YBs,HakgOU4wu95zAp******"
        Dim strouts As String = ""

        Dim s1 As String = ""
        Dim n1 As Integer = 2
        Dim id1 As Integer = 0
        Try
            For i1 = 0 To ips.Length - 1
                s1 = ips.Substring(i1, 1)
                id1 = jmips.IndexOf(s1)
                If (id1 + n1) > jmips.Length - 1 Then
                    strouts = strouts + jmips.Substring(id1 + n1 - 13, 1)
                Else
                    strouts = strouts + jmips.Substring(id1 + n1, 1)
                End If

            Next
            jmstr = strouts
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Counts rows in sysobjects with this name and xtype 'u' (user table) and returns True if
    ''' there is at least one. The name's single quotes are doubled. On error it shows the message
    ''' and returns the default False.
    ''' </summary>
    Public Function testtable(ByVal name As String) As Boolean
        Dim n1 As Integer = 0
        Dim sql1 As String = "select 1 from sysobjects where name = '" & Replace(name, "'", "''") & "' and xtype = 'u'"

        Try
            Dim sqlcnn1 As New SqlDataProvider.SqlDatabase(myCnn, "sysusetable")
            Dim myReader As SqlDataReader
            myReader = sqlcnn1.ExecuteReader(sql1)
            Do While myReader.Read()
                n1 = n1 + 1
            Loop
            If n1 > 0 Then
                testtable = True : Exit Function
            Else

                testtable = False : Exit Function
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

        End Try
    End Function
    ''' <summary>
    ''' Continues to InstallDB only when the database file exists and the typed text matches the
    ''' fixed value. Otherwise it shows where the help covers attaching.
    ''' </summary>
    Private Sub Butdbase_Click(sender As Object, e As EventArgs) Handles Butdbase.Click
        Dim sn As String = String.Format("{0}", "D:\mydata\studkq.mdf")
        If System.IO.File.Exists(sn) Then
            If InputBox("请输入密码" & hcf & "这里设置密码的目的是为了防止其它非管理员误操作删除数据库，造成较大的损失,与成志软件联系获取密码。", "新建数据库", "") = "pellenex" Then
                InstallDB()
            End If
        Else
            MsgBox("没有找到文件：" & sn & hcf & hcf & "详细请看帮助中 安装/附加数据库/自动附加部分")
        End If


    End Sub

    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        geratetables()

    End Sub
    ''' <summary>
    ''' Writes a T-SQL script that switches to master and attaches the fixed .mdf file. The attached
    ''' database is named studkq.mdf, and the attach runs only if no database of that name exists.
    ''' An existing file at paths is overwritten. The writer is closed in Finally even when writing
    ''' fails.
    ''' </summary>
    Public Sub CreateSql(ByVal paths As String)
        Dim dbname As String = String.Format("{0}", "studkq.mdf")
        Dim sw As System.IO.StreamWriter = Nothing
        Dim mdfname As String = String.Format("{0}", "D:\mydata\studkq.mdf")
        Try
            Dim sqlstr As New StringBuilder()
            sqlstr.Append("use master" & vbNewLine)
            sqlstr.Append(vbNewLine)
            sqlstr.Append("if not exists (select * from sysdatabases where name='" & dbname & "')" & vbNewLine)
            sqlstr.Append("  create database [" & dbname + "] ON ( FILENAME = N'" & mdfname & "')" & vbNewLine)
            sqlstr.Append("FOR ATTACH")
            sw = New IO.StreamWriter(paths)
            sw.Write(sqlstr.ToString)

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally

            If Not sw Is Nothing Then sw.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Asks for the sa password, writes the attach script beside the executable, and runs sqlcmd
    ''' hidden against (local) with that script as input. It waits for sqlcmd to exit and then
    ''' deletes the script. It returns True once sqlcmd has exited, whatever its exit code. It
    ''' returns False when no password is typed or an exception occurs.
    ''' </summary>
    Public Function InstallDB() As Boolean
        Dim zhname As String = "sa"
        Dim zhpw As String = ""
        Dim servername As String = "(local)"
        Dim msg6 As String = "请输入sqlserver 的用户名和密码 这是你在安装sqlserver 时设置的" & hcf & hcf & hcf
        msg6 = msg6 & "用户名：sa" & hcf
        msg6 = msg6 & "密码："
        zhpw = InputBox(msg6, "")
        If zhpw = "" Then
            MsgBox("没有输入密码！，请输入。")
            Return False
        End If
        Try
            Dim dbpath As String = System.Windows.Forms.Application.StartupPath
            ' Guarantees a trailing backslash so the script name can be appended directly.
            If dbpath.Last() <> "\" Then
                dbpath += "\"
            End If
            Dim program As String = "sqlcmd.exe"
            Dim sqlFilePath As String = String.Format("{0}Mydb2000tp.sql", dbpath)
            CreateSql(sqlFilePath)
            Dim p1 As New System.Diagnostics.Process()
            p1.StartInfo.FileName = program
            ' Double quotes in the password are escaped with a backslash so the quoted -P argument
            ' is not cut short.
            p1.StartInfo.Arguments = String.Format(" -U ""{0}"" -P ""{1}"" -S ""{2}"" -i ""{3}Mydb2000tp.sql""",
                   zhname, Replace(zhpw, """", "\"""), servername, dbpath)
            MsgBox(p1.StartInfo.Arguments)
            p1.StartInfo.WindowStyle = System.Diagnostics.ProcessWindowStyle.Hidden
            p1.Start()
            ' Waiting before deletion ensures sqlcmd has finished reading the script.
            p1.WaitForExit()
            p1.Close()
            DeleteFile(String.Format("{0}Mydb2000tp.sql", dbpath))
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Deletes the file if it exists and silently ignores every error, including a missing folder
    ''' or access denial.
    ''' </summary>
    Private Sub DeleteFile(ByVal paths As String)
        Try
            Dim delf1 As New System.IO.FileInfo(paths)
            If delf1.Exists = True Then
                delf1.Delete()
            End If
        Catch ex As Exception
        End Try
    End Sub
End Class
