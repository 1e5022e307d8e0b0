Imports FlexCell
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Drawing.Drawing2D
''' <summary>
''' Holds the program's shared state and helpers: global settings, the logged-in user record, grade
''' and class lists, print-title settings, and the SQL connection string that every database helper
''' here passes to SqlDataProvider.SqlDatabase. Each database helper opens a provider on myCnn, runs
''' one statement and reports failures in a message box. readnjbj fills njarry and bjarry, and xtsz
''' fills mysz from sztable using nowdate, so nowdate must be set (for example from getnow) before
''' xtsz runs. admpete and jkmpete map characters between the fixed strings metesyin1 and metesyin2.
''' biprint writes titles and page setup onto acgrid from bttext and the subtitle fields, so acgrid
''' and bttext must be assigned before it is called.
''' </summary>
Module Module1
    ''' <summary>
    ''' Carriage return plus line feed.
    ''' </summary>
    Public hcf As String = Chr(13) & Chr(10)
    Public fipstr As String = "" '用于计算ip地址字符
    Public fsername As String = ""   '用于界面中使用的用户姓名
    Public fuseid As String = ""   '用于存储用户ID,便于是否是自己写下的内容的判定
    Public fusepaw As String = ""   '用户密码
    Public fervers As String = ""   '客户端软件版本号
    Public myCnn As String = "Data Source=.\SQLEXPRESS;AttachDbFilename=F:\sqlDATAcopy1\studkq.mdf;Integrated Security=True"    '连接字符串
    Public metesyin As String = "gqrtop1U*}23yuiLMR[EweTYS*;lkjhFDA67saVfdB5&P{8N%#@zxKGJ^!~H$QWcvbn(0C49m,./ZX?:<IO>|+_)"   '替换原密码
    ''' <summary>
    ''' admpete maps a character from its position in this string to the same position in metesyin2,
    ''' and jkmpete does the reverse, so the two strings must keep matching positions; a repeated
    ''' character resolves to its first occurrence only.
    ''' </summary>
    Public metesyin1 As String = "B5&P{8N%VfdC#@gqrtop1U*}23xKGJ^!yuiLzn(0MR[EweTYS*;lk~H$QWcbjh/ZX?:<FDA,.IO>|+_)67smva49" '数据库加密中的前置字符串
    Public metesyin2 As String = "9*;lk~H$4QWcbj,.IOh/ZX?:<FDA>&P{8N%VfdC|+_)67sB5#@g3xKGJqrtop1U*}2^!zn(0MyuieTYSmLR[Ewva" '后置字符串
    Public metesyin3 As String = "k~H$Q49*;lWcbj,.IOh/ZX?:<FDA>&P{8N%VfdC|+_)67sB5#@g3xKGJqrtop1U*}2^!zn(0MyuieTYSmLR[Ewva"
    Public metesyin4 As String = "0123456789qwertyuiop[*;lkjhgfdsazxcvbnm,./ZXCVBNM<>?:LKJHGFDSAQWERTYUIOP{}|+_)(*&^%$#@!~" '替换字符串
    Public shenhe As Boolean = True  '是否受到数据库版本号控制的软件
    Public acgrid As Grid '用于存储界面上使用的grid
    Public bjarry As New ArrayList
    Public njarry As New ArrayList
    Public use As user
    Structure user
        Public name As String
        Public paword As String
        Public zsname As String
        Public dw As String
        Public nj As String
        Public bj As String
        Public id As String
        Public lx As String
    End Structure
    Public nowdate As Date    '表明当前时间
    Public nowxq As String = ""
    Public nowxnd As String = ""
    Public nowxnd1 As String = ""
    Public mysz As sz  '用于定义一个原型的数 类型
    Structure sz
        Public scho As String
        Public zc As Integer
    End Structure
    Public zcyn As Boolean = False  '是否上传软件
    Public jc() As String = {"早", "1", "2", "3", "4", "5", "6", "7", "一", "二"} '第10个位置表示第2节所，依他类推
    Public rjname As String = "学生考勤系统"
    Public zku As Integer        '用于存放选定范围的总宽度
    Public bttext As TextBox   '有网络等不正常时输入内容暂时存放框 


    Public btext As String = ""   '用于存放标题
    Public fontname As String = "宋体"
    Public fontsize As Integer = 18
    Public lfbtname As String = "" '左副标题
    Public rfbtname As String = ""   '右副标题
    Public fontname1 As String = "宋体"
    Public fontsize1 As Integer = 14


    Public uslxs() As String = {"班级", "领导", "管理员"} '用户类型 ”班级，领导，管理员“
    Public cangcell As Boolean = False    '用于判定usegrid是否已经创建

    Public bmhstr As String = "rfgtd"  '在没有选择之前在窗口弹出时作为jlbres中选定记录小组的初始时的随机字符
    Public myxxna As String = "rfgtd" '用于存放学校名称
    Public xxxh As String = ""  '用于存放学生的id编号 (xuehao)
    Public xxbj As String = "" '用于存放学生的班级 
    ''' <summary>
    ''' lxfh holds the print symbol for the case at the same index in lx, so both arrays must keep
    ''' the same order and count of five.
    ''' </summary>
    Public lx() As String = {"迟到", "早退", "病假", "事假", "旷课"} '把相应的用数字代表的情况变成汉字
    Public lxfh() As String = {"#", "*", "O", "$", "X"}

    Public szscnm As String = ""
    '<summary>单元格加密
    Public Function admpete(ByVal nstr As String) As String '编码函数
        Dim pecode As String = metesyin1   '密码=metesyin字符对应的metesyin1字符
        Dim ncode As String = ""
        Dim fstrr As String = ""
        Dim fzifu As String = ""
        Dim indexstr As Integer = -1
        If nstr = "" Then Return Nothing
        For i% = 0 To nstr.Length - 1
            If pecode.Contains(nstr.Substring(i, 1)) = False Then Return "mee" '验证先对预编码的字符串第一步验证是否都有效
        Next
        For i = 0 To nstr.Length - 1
            fstrr = nstr.Substring(i, 1)
            ' The check above guarantees a position of 0 or more here, and that position indexes
            ' into metesyin2.
            indexstr = pecode.IndexOf(fstrr)
            fzifu = metesyin2.Substring(indexstr, 1) '用pecode中的每个字符在pecode中找到位置，在metesyin2中找到对应的一个字符
            ncode = ncode & fzifu
        Next
        Return ncode
    End Function
    Public Function jkmpete(ByVal nstr As String) As String  '解码函数
        Dim pecod As String = metesyin1
        Dim pecode As String = metesyin2
        Dim ncode As String = ""
        Dim fstrr As String = ""
        Dim fzifu As String = ""
        Dim indexstr As Integer = -1
        If nstr = "" Then Return Nothing
        For i% = 0 To nstr.Length - 1
            If pecod.Contains(nstr.Substring(i, 1)) = False Then Return "mee" '验证先对预编码的字符串第一步验证是否都有效
        Next
        For i = 0 To nstr.Length - 1
            fstrr = nstr.Substring(i, 1)
            ' The position comes from metesyin2 and the output character from metesyin1, the
            ' reverse of admpete.
            indexstr = pecode.IndexOf(fstrr)
            fzifu = pecod.Substring(indexstr, 1)
            ncode = ncode & fzifu
        Next
        Return ncode
    End Function
    '根据Excel中表sheet1的全部单元格的值，转换到同结构的DataTable对象中,默认excel文件的第一行为表头
    Public Function ExcelSheetToSql2(
        ByVal sSheetName As String,
        ByVal sExcelPath As String, ByVal selstr As String) As DataTable
        ' The extension is taken after the last dot and lowercased; for "C:\a\list.XLSX" the dot
        ' is at 9, kzmlen is 14 - 10 = 4, and kzm becomes "xlsx".
        Dim kzmlen As Int32 = sExcelPath.Length - (sExcelPath.LastIndexOf(".") + 1)
        Dim kzm As String = sExcelPath.Substring(sExcelPath.LastIndexOf(".") + 1, kzmlen).ToLower
        Dim sConStr As String
        ' Only "xls" (Jet) and "xlsx" (ACE) set a connection string; HDR=YES makes the first row
        ' the column names and IMEX=1 reads mixed-type columns as text.
        If kzm = "xls" Then sConStr = "Provider=Microsoft.Jet.OleDb.4.0;data source=" + sExcelPath + ";Extended Properties='Excel 8.0; HDR=YES; IMEX=1'"
        If kzm = "xlsx" Then sConStr = "Provider=Microsoft.Ace.OleDb.12.0;data source=" + sExcelPath + ";Extended Properties='Excel 12.0; HDR=YES; IMEX=1'"
        ' selstr becomes the column list, and the sheet name is wrapped in brackets so names with
        ' spaces still parse.
        Dim sCmdText As String = "SELECT " + selstr + " FROM [{0}]"
        sCmdText = String.Format(sCmdText, sSheetName)

        Try
            Using objConn As New System.Data.OleDb.OleDbConnection(sConStr)
                objConn.Open()
                Dim ds As New DataSet
                Dim oda As New System.Data.OleDb.OleDbDataAdapter(sCmdText, objConn)
                ' The result is filled under the sheet name and the first table is returned; Using
                ' closes the connection even when Fill throws.
                oda.Fill(ds, sSheetName)
                objConn.Close()
                Return ds.Tables(0)
            End Using
        Catch ex As Exception
            Throw '由调用者显示错误
        End Try
    End Function
    Public Sub geratetable(ByVal ta As String, ByVal fe() As String) '用于创建数据表的函数。第一个参数表名，第二个参数是所有的需要创建字段的集合 ('sysusetable','xm1 nvarchar(200),xm2  nvarchar(200)')
        Dim bcunzai As Boolean = False
        ' bcunzai is set to False just above, so the create branch always runs.
        If bcunzai = False Then '一定不存在
            Dim zhko As String = "" '用于存储具体所有的字段拼成的字符串
            ' Fields are joined with commas and no trailing comma; {"xm1 nvarchar(200)","xm2
            ' nvarchar(200)"} gives "xm1 nvarchar(200),xm2 nvarchar(200)".
            For m = fe.GetLowerBound(0) To fe.GetUpperBound(0)
                If m = fe.GetUpperBound(0) Then
                    zhko = zhko & fe(m)
                Else
                    zhko = zhko & fe(m) & ","
                End If
            Next
            Dim sqldata As New SqlDataProvider.SqlDatabase(myCnn, "sysusetable")
            Try

                ' The returned count is not checked; only failures raised as exceptions reach the
                ' message box below.
                Dim shcgnum As Integer = sqldata.ExecuteNonQuery0("create table " & ta & "(" & zhko & ")")
            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                sqldata = Nothing
            End Try

        Else
        End If
    End Sub
    ''' <summary>
    ''' Replaces, rather than appends to, njarry with the distinct non-null grades and bjarry with
    ''' the non-null classes from stutable.
    ''' </summary>
    Public Sub readnjbj() '用于读取年级和班级,bjarry 和njarry是系统保留的，程序中不要去动。
        Dim blll As Integer
        Dim nl As Int32
        Dim njda As SqlDataReader = Nothing
        Dim bjda As SqlDataReader = Nothing
        Try
            Dim sqld As New SqlDataProvider.SqlDatabase(myCnn, "classtable")
            njda = sqld.ExecuteReader("SELECT DISTINCT 年级 FROM stutable") '得到数据集
            ' Sorting by LEN and then by value keeps shorter class names first, so "2班" (length 2)
            ' comes before "10班" (length 3); duplicates are dropped below, keeping each first
            ' position.
            bjda = sqld.ExecuteReader("SELECT 班级 FROM stutable ORDER BY LEN(班级),班级 asc") '得到数据集
            blll = 0   '用于记录年级的数量
            nl = 0
            njarry.Clear() '必须在读取前把数组清空
            While njda.Read
                If IsDBNull(njda(0)) = False Then
                    njarry.Add(njda(0))
                    blll = blll + 1
                End If
            End While
            njda.Close()
            bjarry.Clear()
            While bjda.Read
                If IsDBNull(bjda(0)) = False Then
                    If bjarry.Contains(bjda(0)) = False Then
                        bjarry.Add(bjda(0))
                        nl = nl + 1
                    End If
                End If
            End While
            bjda.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            ' The Finally block closes whichever reader is still open after an error; closing an
            ' already closed SqlDataReader raises nothing.
            If njda IsNot Nothing Then njda.Close()
            If bjda IsNot Nothing Then bjda.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Reads the database server's clock, so all clients share one time source; on any failure the
    ''' default Date (1 January of year 1) is returned.
    ''' </summary>
    Public Function getnow() As Date '求得当前时间
        Dim re As Date
        Dim good As String = "select getdate()"
        Dim sqld As New SqlDataProvider.SqlDatabase(myCnn, "timetable")
        Try
            Dim timeday As SqlDataReader = sqld.ExecuteReader(good) '得到数据集
            While timeday.Read
                re = timeday(0)
                ' Only the first row is used; the jump leaves the loop straight to the return.
                GoTo here
            End While
            timeday.Close()
        Catch ex As Exception
        End Try
here:
        Return re
    End Function
    '求得当前年份上所在的周，即表明此日期是一年中的第几周
    Public Function weekofyear(ByVal t As System.DateTime) As Integer
        Dim n As Integer = 0 '天数
        Dim k As Integer = 0 '周数
        n = t.DayOfYear
        ' The week is day-of-year integer-divided by 7, plus one: days 1–6 give week 1, day 7
        ' gives week 2, and day 41 gives 5 + 1 = 6, with no alignment to weekdays.
        k = Int(Val(n) / 7)
        k = Int(k) + 1
        Return k
    End Function
    Public Function wtszotable(ByVal selstr As String, ByVal intstr As String, ByVal updstr As String) As Boolean  '用于向表中写入设置的内容 '第一个参数表示需要判定是否有相应语句的sql命令，第二个参数是当不存在是写入的sql语句，第三个参数是已经存在时需要更新的sql语句。
        Dim zhi As Integer = 0  '用于存储返回的记录数，来确定是否已经在数据库中存在
        Dim com As String = "" '用于存储具体执行的语句
        Dim tachename As String = "sztable"
        Dim sqld As SqlDataProvider.SqlDatabase
        Dim dred As SqlDataReader
        Try
            sqld = New SqlDataProvider.SqlDatabase(myCnn, tachename)
            ' Counts the rows that selstr returns; if this query fails, zhi stays 0 and the insert
            ' statement is chosen.
            dred = sqld.ExecuteReader(selstr)
            While dred.Read
                zhi = zhi + 1
            End While
            dred.Close()
            sqld = Nothing
        Catch ex As Exception
        End Try
        If zhi < 1 Then   '说明是一次加入数据，必不是更新语句，而是插入语句
            com = intstr
        Else     '已经存在，更新语句
            com = updstr
        End If
        Dim nums As Integer = -1
        Try  '向数据库中写入
            Dim sqld1 As SqlDataProvider.SqlDatabase = New SqlDataProvider.SqlDatabase(myCnn, "sbstud")
            nums = sqld1.ExecuteNonQuery0(com) '出错时ExecuteNonQuery0已显示信息并返回-1
            sqld1 = Nothing
            ' A negative count means the write failed; on success a confirmation box appears
            ' before True is returned.
            If nums < 0 Then Return False
            MsgBox("设置成功！", vbOKOnly)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Public Sub xtsz() '用于读取系统中sztable表中的一些参数
        Dim aschool As SqlDataReader = Nothing
        Try
            Dim dsrr As SqlDataProvider.SqlDatabase
            dsrr = New SqlDataProvider.SqlDatabase(myCnn, "sztable")
            aschool = dsrr.ExecuteReader("SELECT *  FROM sztable") '这个地方的sztable是表名，不是数据库名称。
            ' 根据具体的id号的数据集，获得具体的数值 
            mysz.scho = ""
            ' These defaults, an empty school name and week 1, stay in place when sztable has no
            ' matching rows.
            mysz.zc = 1
            While aschool.Read
                ' Column 1 holds the setting name, and the school name is read from column 3.
                If aschool(1) = "学校名" Then mysz.scho = aschool(3).ToString
                ' The current teaching week is the week of year of nowdate minus the offset stored
                ' in column 8; week 38 with offset 35 gives 3.
                If aschool(1) = "周次" Then mysz.zc = weekofyear(nowdate) - aschool(8)
            End While
            aschool.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
            If aschool IsNot Nothing Then aschool.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds acgrid's report titles: first the bttext title in 18-point 黑体, then a subtitle line
    ''' made of the left and right subtitles joined by "||".
    ''' </summary>
    Public Sub biprint() '标题打印
        '行打印设置书写没有顺序
        Dim str_zi As String
        Try
            btext = bttext.Text
            fontsize = 18

            fontname = "黑体"
            acgrid.ReportTitles.Clear()
            acgrid.ReportTitles.Add(New FlexCell.ReportTitle(btext, New Font(fontname, fontsize), HorizontalAlignment.Center, Color.Black, True, 50)) '添加标题
            Dim herer As String = "1"
            str_zi = ""
            ' herer is always "1", and both branches build the same string.
            If herer = "1" Then
                str_zi = lfbtname & "||" & rfbtname
            Else
                str_zi = lfbtname & "||" & rfbtname
            End If
            acgrid.ReportTitles.Add(New FlexCell.ReportTitle(str_zi, New Font(fontname1, fontsize1), HorizontalAlignment.Center, Color.Black, True, 20))
            acgrid.ReportTitles.Item(2).AlignTo = AlignToEnum.Margin
            zku = 0
            ' Sums the widths of columns 1 to Cols-1, leaving out column 0.
            For i% = 1 To acgrid.Cols - 1
                zku = zku + acgrid.Column(i%).Width
            Next
            With acgrid.PageSetup
                ' Landscape is used when zku / 38 * 1.01 exceeds 30, that is, a width above about
                ' 1129: 1200 gives 31.9 and prints landscape, while 1000 gives 26.6 and prints
                ' portrait.
                If zku / 38 * 1.01 > 30 Then
                    .Landscape = True
                Else
                    .Landscape = False
                End If
                .LeftMargin = 1
                .RightMargin = 1
                .BlackAndWhite = True
                .PrintFixedColumn = True  '是否打印行号，指那个数字
                .PrintFixedRow = True   '打印列号
                .PrintGridLines = True
                .PrintTitleRows = 0
                .CenterHorizontally = True    '水平居中
                .TopMargin = 2
                ' The header and footer each sit one unit inside the top and bottom margins.
                .HeaderMargin = .TopMargin - 1
                .BottomMargin = 2
                .FooterMargin = .BottomMargin - 1
                .DocumentName = rjname & "文档"
                ' The footer shows the total page count and the current page through the &n and &p
                ' codes.
                .CenterFooter = "共&n页  第&p页"
            End With
        Catch ex As Exception
            MsgBox(ex.Message)

        End Try
    End Sub
    ''' <summary>
    ''' Returns True only if Open succeeds; the connection is closed in Finally on both paths.
    ''' </summary>
    Public Function contest(ByVal connn As String) As Boolean '测试与数据库服务器的连接
        Dim conn As SqlConnection
        Dim re As Boolean = False
        Dim msgstr As String = ""
        conn = New SqlConnection(connn)
        Try
            conn.Open()
            msgstr = "服务器版本：" & conn.ServerVersion & vbCrLf
            msgstr = msgstr & "连接状态：" & conn.State.ToString & vbCrLf
            re = True
        Catch ex As Exception
            msgstr = "与服务器连接失败！具体请咨询网络管理人员。" & vbCrLf & ex.Message & vbCrLf
            re = False
        Finally
            conn.Close()
        End Try
        Return re
    End Function
End Module
