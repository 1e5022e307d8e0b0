' 用户管理 (UserForm) from the 用户管理 menu, as admin.
Public Class UserTests
    ' Users admin, adminstr, the unapproved 新人 (newbie) and the approved 老师 (teacher1); classes from Seed.
    Private Shared Function OpenForm() As UserForm
        Ui.LogIn()
        Seed()
        ' Only admin and adminstr are kept, so the table holds four users. The passwords go
        ' through admpete, as the program itself stores them.
        Ui.Exec("DELETE FROM usestr WHERE 用户名 NOT IN ('admin','adminstr')",
                "INSERT INTO usestr (用户名,密码,姓名,审核,类型,单位) VALUES ('newbie','" & admpete("123456") & "','新人','False','班级','一(1)班')",
                "INSERT INTO usestr (用户名,密码,姓名,审核,类型,单位) VALUES ('teacher1','" & admpete("123456") & "','老师','True','班级','二(1)班')")
        ' The closed form's default instance is disposed, so My.Forms gives a new UserForm that
        ' loads the users inserted above.
        CloseForms()
        Return Ui.Run(Function()
                          Ui.Forms.MDIfrom.UseMenuItem.PerformClick()
                          Return Ui.Forms.UserForm
                      End Function)
    End Function

    Private Shared Function Names(ByVal u As UserForm) As String
        ' Lines joins grid columns 1 and up, so field 1 is grid column 2. Header row skipped.
        ' Ordinal sort makes the result independent of grid order.
        Return String.Join(",", Lines(u.Griduse).Skip(1).Select(Function(l) l.Split("|"c)(1)).OrderBy(Function(n) n, StringComparer.Ordinal))
    End Function

    <Fact>
    Public Sub FiltersAndApproval()
        Dim u = OpenForm()
        Ui.Run(Sub()
                   ' The window opens on unapproved users only.
                   Assert.Equal("newbie", Names(u))
                   u.YshRaBut.Checked = True
                   Assert.Equal("admin,adminstr,teacher1", Names(u))
                   u.WshRaBut.Checked = True
                   ' Column 4, row 0 of the inner DataGridView is grid cell (1, 5). Checking it
                   ' approves newbie, so the unapproved list comes back empty.
                   View(u.Griduse)(4, 0).Value = True
                   u.Butsave.PerformClick()
                   Assert.Equal("", Names(u))
               End Sub, "ok")
        Assert.True(Ui.Said("保存成功"))
        Assert.Equal("True", Rows("SELECT 审核 FROM usestr WHERE 用户名='newbie'"))
        Ui.Run(Sub()
                   u.QbRaBut.Checked = True
                   Assert.Equal("admin,adminstr,newbie,teacher1", Names(u))
                   u.Butexit.PerformClick()
                   Assert.True(u.IsDisposed)
               End Sub)
    End Sub

    ' 生成: class1.. for the checked classes in their order, xlingd1..xlingd10 for the leaders, all
    ' approved with the password 123456; kept only after 保存.
    <Fact>
    Public Sub GenerateMakesClassUsersAndTenLeaders()
        Dim u = OpenForm()
        Ui.Run(Sub()
                   ' The classes come from Seed in this order. Checking item 1 selects only 二(1)班,
                   ' so class1 belongs to it.
                   Assert.Equal({"一(1)班", "二(1)班"}, u.CheBoxbj.Items.Cast(Of String).ToArray())
                   u.CheBoxbj.SetItemChecked(1, True)
                   u.Butsc.PerformClick()
                   u.Butsave.PerformClick()
               End Sub, "ok", "ok")
        Assert.True(Ui.Said("密码全部设置为 123456"))
        Dim p = admpete("123456")
        Assert.Equal("class1,教师1,二(1)班,班级,True," & p,
                     Rows("SELECT 用户名,姓名,单位,类型,审核,密码 FROM usestr WHERE 用户名 LIKE 'class%'"))
        Assert.Equal(String.Join(";", Enumerable.Range(1, 10).Select(Function(i) "xlingd" & i & ",校领导" & i & ",处室" & i & ",校领导,True," & p)),
                     Rows("SELECT 用户名,姓名,单位,类型,审核,密码 FROM usestr WHERE 用户名 LIKE 'xlingd%' ORDER BY ID"))
        ' generated and then not saved: the window closes without them
        Ui.Run(Sub()
                   ' ChecAll generates users for every class, but leaving without 保存 stores none
                   ' of them.
                   u.ChecAll.Checked = True
                   u.Butsc.PerformClick()
                   u.Butexit.PerformClick()
               End Sub, "ok")
        ' 15 is the four kept users, plus class1, plus ten leaders.
        Assert.Equal(15, Cnt("SELECT COUNT(*) FROM usestr"))
    End Sub

    ' 删除 asks first, then refuses the logged-in user and the two administrators; another user goes on 保存.
    <Fact>
    Public Sub DeleteRefusesYourselfAndAdministrators()
        Dim u = OpenForm()
        Ui.Run(Sub()
                   u.QbRaBut.Checked = True
                   ' The answers pair up in order. admin gets yes, then ok to the refusal.
                   ' adminstr gets the same. newbie gets no and is kept. teacher1 gets yes. The
                   ' last ok is for 保存.
                   For Each n In {"admin", "adminstr", "newbie", "teacher1"}
                       View(u.Griduse).CurrentCell = View(u.Griduse)(1, RowOf(u.Griduse, 2, n) - 1)
                       u.Butdel.PerformClick()
                   Next
                   ' teacher1 leaves the grid before anything is saved.
                   Assert.Equal("admin,adminstr,newbie", Names(u))
                   u.Butsave.PerformClick()
               End Sub, "yes", "ok", "yes", "ok", "no", "yes", "ok")
        ' TextOf puts the window caption and ": " first; the Substring drops them, leaving the
        ' message itself.
        Assert.Equal({"你想删除  admin  吗？", "你不能删除自己！", "你想删除  adminstr  吗？", "系统管理员不能删除！", "你想删除  newbie  吗？", "你想删除  teacher1  吗？", "保存成功！"},
                     Ui.Messages.Select(Function(m) m.Substring(m.IndexOf(": ") + 2).Trim()).ToArray())
        Assert.Equal("admin;adminstr;newbie", Rows("SELECT 用户名 FROM usestr ORDER BY 用户名"))
        Ui.Run(Sub() u.Butexit.PerformClick())
    End Sub
End Class
