' 基本设置 (SzForm) from the 基本设置 menu, and its 一键清除所有数据 (CleartableForm).
Public Class SettingsTests
    Private Shared Function OpenForm() As SzForm
        ' Closing other windows first means SzForm is always opened anew from JbMItem.
        CloseForms()
        Return Ui.Run(Function()
                          Ui.Forms.MDIfrom.JbMItem.PerformClick()
                          Return Ui.Forms.SzForm
                      End Function)
    End Function

    ' 学校名 and the current week are stored in sztable (added the first time, updated after), and
    ' xtsz reads them back; 生成 makes the week's sheet for every student; 关闭 closes.
    <Fact>
    Public Sub SchoolWeekAndSheet()
        Ui.LogIn()
        Seed()
        ' Recreates each existing 学校名 and 周次 row as an INSERT, keeping NULL columns as NULL. For
        ' example, a row with z1 'X' and no su1 becomes VALUES ('学校名','X',NULL). The DELETE is
        ' placed first and run now, and the whole list runs in Finally to restore the rows.
        Dim kept = Ui.Sql("SELECT xm1,z1,su1 FROM sztable WHERE xm1 IN ('学校名','周次')").Rows.Cast(Of DataRow).
            Select(Function(r) CStr("INSERT INTO sztable (xm1,z1,su1) VALUES ('" & r(0) & "'," & If(IsDBNull(r(1)), "NULL", "'" & r(1) & "'") & "," & If(IsDBNull(r(2)), "NULL", r(2)) & ")")).ToList()
        kept.Insert(0, "DELETE FROM sztable WHERE xm1 IN ('学校名','周次')")
        Ui.Exec(kept(0))
        Try
            Dim z = OpenForm()
            Ui.Run(Sub()
                       ' A blank name is refused with 请输入学校名. Then two names and two weeks are
                       ' saved, so the first save of each adds its row and the second updates it,
                       ' leaving exactly the two rows counted at 528.
                       z.TextBox1.Text = " "
                       z.Butschool.PerformClick()
                       For Each name In {"第一中学", "实验中学"}
                           z.TextBox1.Text = name
                           z.Butschool.PerformClick()
                       Next
                       For Each wk In {3, 7}
                           z.Numweeks.Value = wk
                           z.Buttzc.PerformClick()
                       Next
                       xtsz()
                       Assert.Equal("实验中学", mysz.scho)
                       Assert.Equal(7, mysz.zc)
                       ' 生成 makes week 7 of the current term. The message counts the four students
                       ' whose rows are checked at 529.
                       z.Texsc.Text = "7"
                       z.Textxq.Text = nowxnd
                       z.Butkq.PerformClick()
                   End Sub, "ok", "ok", "ok", "ok", "ok", "yes", "ok")
            Assert.True(Ui.Said("请输入学校名") AndAlso Ui.Said("设置成功") AndAlso Ui.Said("生成考勤表成功！4 人"))
            Assert.Equal(2, Cnt("SELECT COUNT(*) FROM sztable WHERE xm1 IN ('学校名','周次')"))
            Assert.Equal("S001,一(1)班,7;S002,一(1)班,7;S003,一(1)班,7;S101,二(1)班,7",
                         Rows("SELECT 学号,班级,周次 FROM kqtable WHERE 学期='" & nowxnd & "' ORDER BY 学号"))
            ' a name too long for its column is refused, not reported as set
            Ui.Run(Sub()
                       ' 51 characters are too long for the column, so mysz.scho keeps the earlier
                       ' name and no success message appears.
                       z.TextBox1.Text = New String("中"c, 51)
                       z.Butschool.PerformClick()
                       Assert.Equal("实验中学", mysz.scho)
                   End Sub, "ok")
            Assert.False(Ui.Said("设置成功"))
            Ui.Run(Sub() z.Butclos.PerformClick())
            ' Butclos disposes the form, not just hides it.
            Assert.True(z.IsDisposed)
        Finally
            ' The original rows are put back and reread with xtsz, so mysz matches the table for
            ' later tests.
            Ui.Exec(kept.ToArray())
            Ui.Run(Sub() xtsz())
        End Try
    End Sub

    ' A week's sheet is made once; 删除 takes the term and week, asks, and deletes only with the
    ' login password, and only that week.
    <Fact>
    Public Sub SheetMadeOnceAndDeletedOnlyWithPassword()
        Ui.LogIn()
        Seed()
        ' Week 2 already exists. "x" is refused as a week, week 2 is reported as existing with 4
        ' students, and week 3 is made, giving 8 rows.
        Sheet(2)
        Dim z = OpenForm()
        Ui.Run(Sub()
                   z.Textxq.Text = nowxnd
                   z.Texsc.Text = "x"
                   z.Butkq.PerformClick()
                   z.Texsc.Text = "2"
                   z.Butkq.PerformClick()
                   z.Texsc.Text = "3"
                   z.Butkq.PerformClick()
               End Sub, "ok", "yes", "ok", "yes", "ok")
        Assert.True(Ui.Said("请输入周次") AndAlso Ui.Said("已经有第 2 的考勤，学生数 4人"))
        Assert.Equal(8, Cnt("SELECT COUNT(*) FROM kqtable"))
        Ui.Run(Sub()
                   Assert.Contains(nowxnd, z.Comboxq.Items.Cast(Of Object).Select(Function(o) CStr(o)))
                   z.Comboxq.Text = nowxnd
                   z.Textdel.Text = "2"
                   ' The first click is declined with "no", the second gets a wrong password, and
                   ' the third gets the login password and deletes only week 2, leaving week 3.
                   z.Button1.PerformClick()
                   z.Button1.PerformClick()
                   z.Button1.PerformClick()
               End Sub, "no", "yes", "text:wrong", "ok", "yes", "text:" & use.paword, "ok")
        Assert.True(Ui.Said("密码错误") AndAlso Ui.Said("删除成功 4 人"))
        Assert.Equal("3", Rows("SELECT DISTINCT 周次 FROM kqtable"))
        Ui.Run(Sub() z.Butclos.PerformClick())
    End Sub

    ' 升级数据库 asks, then takes the login password; it adds the four parent columns once, and
    ' 学生信息 shows them before 住址.
    <Fact>
    Public Sub UpgradeAddsParentColumnsOnce()
        Ui.LogIn()
        Seed()
        Dim parents = {"父亲名", "父亲电话", "母亲名", "母亲电话"}
        ' columns lists stutable's columns from an empty query. drop removes whichever parent
        ' columns are present, so the test starts at 8 columns and ends without the parent
        ' columns.
        Dim columns = Function() Ui.Sql("SELECT * FROM stutable WHERE 1=0").Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName).ToList()
        Dim drop = Sub()
                       For Each c In parents.Where(Function(p) columns().Contains(p))
                           Call New SqlDataProvider.SqlDatabase(myCnn, "t").ExecuteNonQuery0("ALTER TABLE stutable DROP COLUMN " & c)
                       Next
                   End Sub
        drop()
        Dim z = OpenForm()
        Ui.Run(Sub()
                   z.Button4.PerformClick()
                   z.Button4.PerformClick()
               End Sub, "no", "yes", "text:wrong", "ok")
        Assert.True(Ui.Said("密码不正确"))
        Assert.Equal(8, columns().Count)
        Try
            Ui.Run(Sub() z.Button4.PerformClick(), "yes", "text:" & use.paword, "ok", "ok")
            Assert.True(Ui.Said("升级成功"))
            ' After the upgrade the four parent columns follow the original eight, in order. A
            ' second upgrade only reports that it is already done.
            Assert.Equal(parents, columns().Skip(8))
            Ui.Run(Sub() z.Button4.PerformClick(), "yes", "text:" & use.paword, "ok", "ok")
            Assert.True(Ui.Said("已升级，不用升级"))
            Ui.Run(Sub()
                       Ui.Forms.MDIfrom.stuinfmenu.PerformClick()
                       ' The first line from Lines is the grid header joined with "|". It puts the
                       ' parent columns before 住址.
                       Assert.Equal("ID|姓名|学号|性别|年级|班级|父亲名|父亲电话|母亲名|母亲电话|住址", Lines(Ui.Forms.stueform.Gridxj)(0))
                   End Sub)
        Finally
            ' Forms are closed before the parent columns are dropped, leaving the original table
            ' for later tests.
            CloseForms()
            drop()
        End Try
    End Sub

    ' 一键清除所有数据 asks, then takes the login password: a wrong one deletes nothing; the right one
    ' deletes all students and sheets and keeps the users.
    <Fact>
    Public Sub ClearAllOnlyWithPassword()
        Ui.LogIn()
        Seed()
        Sheet(1)
        ' The user count is taken before clearing, to show at 636 that clearing keeps usestr
        ' unchanged.
        Dim users = Cnt("SELECT COUNT(*) FROM usestr")
        Dim z = OpenForm()
        Dim c As CleartableForm = Nothing
        Ui.Run(Sub()
                   ' Button3 opens CleartableForm. The first Butsave click is declined and the
                   ' second gets a wrong password, so the combined row count stays 8.
                   z.Button3.PerformClick()
                   c = Ui.Forms.CleartableForm
                   c.Butsave.PerformClick()
                   c.Butsave.PerformClick()
               End Sub, "no", "yes", "text:wrong", "ok")
        Assert.True(Ui.Said("密码错误"))
        Assert.Equal(8, Cnt("SELECT (SELECT COUNT(*) FROM kqtable) + (SELECT COUNT(*) FROM stutable)"))
        Ui.Run(Sub() c.Butsave.PerformClick(), "yes", "text:" & use.paword, "ok")
        ' The 8 records are the sheet rows plus the students, both of which now count 0.
        Assert.True(Ui.Said("清除完成，共删除 8 条记录"))
        Assert.Equal(0, Cnt("SELECT (SELECT COUNT(*) FROM kqtable) + (SELECT COUNT(*) FROM stutable)"))
        Assert.Equal(users, Cnt("SELECT COUNT(*) FROM usestr"))
        Ui.Run(Sub()
                   ' The in-memory class list bjarry is emptied as well.
                   Assert.Equal(0, bjarry.Count)
                   c.Butcolse.PerformClick()
                   z.Butclos.PerformClick()
               End Sub)
    End Sub
End Class
