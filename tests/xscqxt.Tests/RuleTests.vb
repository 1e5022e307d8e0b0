' The rules the program rests on: password encoding, the term and week, transactions, and the licence data.
Public Class RuleTests
    ''' <summary>
    ''' Holds the MDIfrom created in the licence test in a shared field after its lambda returns.
    ''' </summary>
    Private Shared keepAlive As Form

    <Fact>
    Public Sub PasswordEncodingRoundTripsAndRefusesCharactersOutsideItsTable()
        ' Encoding round-trips through jkmpete. Text with characters outside the table gives "mee"
        ' in both directions, and an empty string gives Nothing.
        Assert.Equal("Oswt1sImm", admpete("teacher66"))
        Assert.Equal("abc1234567", jkmpete(admpete("abc1234567")))
        Assert.Equal("mee", admpete("密码"))
        Assert.Equal("mee", jkmpete("a b"))
        Assert.Null(admpete(""))
    End Sub

    <Fact>
    Public Sub TermFollowsTheMonthAndWeekFollowsTheStoredOffset()
        Ui.LogIn()
        Dim d As Date = nowdate
        ' February to July is term 2 of the school year that began the year before, for example
        ' March of year Y gives "(Y-1)-Y(2)". January still belongs to term 1 of the previous
        ' year's school year, giving "(Y-1)-Y(1)". August to December gives "Y-(Y+1)(1)".
        Dim term As String = If(d.Month > 1 And d.Month < 8, (d.Year - 1) & "-" & d.Year & "(2)", If(d.Month = 1, d.Year - 1, d.Year) & "-" & If(d.Month = 1, d.Year, d.Year + 1) & "(1)")
        Assert.Equal(term, nowxnd)
        ' xtsz overwrites the global mysz, so it is kept here and put back in Finally.
        Dim keep As sz = mysz
        Try
            ' su1 stores the week-of-year seven weeks before today. xtsz then gives zc 7, so zc is
            ' weekofyear(nowdate) minus su1: if today is week 20, su1 is 13 and zc is 7.
            Ui.Exec("delete from sztable where xm1 in ('周次','学校名')",
                    "insert into sztable (xm1,su1) values ('周次'," & (weekofyear(nowdate) - 7) & ")",
                    "insert into sztable (xm1,z1) values ('学校名','第一中学')")
            Ui.Run(Sub() xtsz())
            Assert.Equal(7, mysz.zc)
            Assert.Equal("第一中学", mysz.scho)
            ' a 学校名 row without a name yet, as 注册 writes it, reads as no name, and the week after it is read
            Ui.Exec("delete from sztable where xm1 in ('周次','学校名')", "insert into sztable (xm1) values ('学校名')",
                    "insert into sztable (xm1,su1) values ('周次'," & (weekofyear(nowdate) - 5) & ")")
            ' A 学校名 row with no z1 gives scho as "", and the 周次 row is still read, giving zc 5.
            Ui.Run(Sub() xtsz())
            Assert.Equal({"", "5"}, {mysz.scho, CStr(mysz.zc)})
        Finally
            Ui.Exec("delete from sztable where xm1 in ('周次','学校名')")
            mysz = keep
        End Try
        ' These three fixed days pin where week 1 ends and week 2 begins.
        Assert.Equal(1, weekofyear(#1/3/2026#))
        Assert.Equal(1, weekofyear(#1/6/2026#))
        Assert.Equal(2, weekofyear(#1/7/2026#))
    End Sub

    <Fact>
    Public Sub ExecuteNonQuery2RollsBackAllWhenOneStatementFails()
        Ui.Start()
        Ui.Exec("delete from stutable where 学号='R001'")
        ' ExecuteNonQuery2 runs the list together. The second insert fails, so the first is undone
        ' too, one message is shown, and -1 is returned.
        Dim n As Integer = Ui.Run(Function() New SqlDataProvider.SqlDatabase(myCnn, "t").ExecuteNonQuery2(
            {"insert into stutable (姓名,学号,班级) values ('回滚','R001','一(1)班')", "insert into stutable (姓名) values (NULL)"}))
        Assert.Single(Ui.Messages)
        Assert.Equal(-1, n)
        Assert.Equal(-1, Ui.Run(Function() New SqlDataProvider.SqlDatabase(myCnn, "t").ExecuteNonQuery1(
            "insert into stutable (姓名,学号,班级) values ('回滚','R001','一(1)班')", "insert into stutable (姓名) values (NULL)"), "ok"))
        Assert.Equal(0, Cnt("select count(*) from stutable where 学号='R001'"))
        ' When both statements succeed, the insert and the delete of the same row, the result is 2
        ' and no row is left behind.
        Assert.Equal(2, Ui.Run(Function() New SqlDataProvider.SqlDatabase(myCnn, "t").ExecuteNonQuery2(
            {"insert into stutable (姓名,学号,班级) values ('回滚','R001','一(1)班')", "delete from stutable where 学号='R001'"})))
        ' A failing statement makes ExecuteNonQuery return -1, even outside Ui.Run.
        Assert.Equal(-1, New SqlDataProvider.SqlDatabase(myCnn, "t").ExecuteNonQuery("delete from nosuchtable", CommandType.Text))
    End Sub

    ' A script's GO-separated batches all run, each with the given parameters; a missing script, or a
    ' stored procedure's reader that fails, says so.
    <Fact>
    Public Sub ScriptBatchesAllRunAndFailuresAreShown()
        Ui.Start()
        Ui.Exec("delete from stutable where 班级='脚本班'")
        Dim file = IO.Path.Combine(IO.Path.GetTempPath(), "xscqxt-script.sql")
        ' The batch separator is a lowercase go with spaces, on its own line. Both batches receive
        ' the same @n parameter.
        IO.File.WriteAllText(file, "insert into stutable (姓名,学号,班级) values (@n,'P001','脚本班')" & vbLf & " go " & vbLf &
                                   "insert into stutable (姓名,学号,班级) values (@n,'P002','脚本班')" & vbLf)
        Ui.Run(Sub() Call New SqlDataProvider.SqlDatabase(myCnn, "t").ExecuteScript(file, {New SqlClient.SqlParameter("@n", "脚本")}))
        Assert.Equal("P001,脚本;P002,脚本", Rows("select 学号,姓名 from stutable where 班级='脚本班' order by 学号"))
        Ui.Exec("delete from stutable where 班级='脚本班'")
        IO.File.Delete(file)
        ' Once the file has been deleted, the message shown must name it.
        Ui.Run(Sub() Call New SqlDataProvider.SqlDatabase(myCnn, "t").ExecuteScript(file), "ok")
        Assert.True(Ui.Said("xscqxt-script.sql"))
        Dim rv As Integer
        ' For a missing procedure, ExecuteReader returns Nothing and shows exactly one message.
        Assert.Null(Ui.Run(Function() New SqlDataProvider.SqlDatabase(myCnn, "t").ExecuteReader("nosuchproc", rv), "ok"))
        Assert.Single(Ui.Messages)
    End Sub

    <Fact>
    Public Sub LicenceDataThatDoesNotDecodeIsRefusedAndTheExpiryCheckHolds()
        Ui.LogIn()
        ' z5 holds text that does not decode. yxdbm then leaves xcmc as Nothing and zcyhe as 0,
        ' and shows one message.
        Ui.Exec("delete from sztable where xm1='学校名'", "insert into sztable (xm1,z1,z5) values ('学校名','示例中学','bm90IGEga2V5')")
        Dim keep As user = use
        Try
            Ui.Run(Sub()
                       Dim x As New yxdbm
                       Assert.Null(x.xcmc)
                       Assert.Equal(0, x.zcyhe)
                   End Sub)
            Assert.Single(Ui.Messages)
            Ui.Run(Sub()
                       ' With the user type set to uslxs(0), loading a new MDIfrom disables the
                       ' menu, hides UseMenuItem and reports that the licence period is over.
                       use.lx = uslxs(0)
                       Dim m As New MDIfrom
                       keepAlive = m
                       Ui.Handler(m, "MDIfrom_Load")
                       Assert.False(m.MenuStrip.Enabled)
                       Assert.False(m.UseMenuItem.Available)
                   End Sub)
            Assert.True(Ui.Said("软件使用期限已到"))
        Finally
            ' Restores the logged-in user and removes the test's 学校名 row.
            use = keep
            Ui.Exec("delete from sztable where xm1='学校名'")
        End Try
    End Sub
End Class
