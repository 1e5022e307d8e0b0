' Registering a user, logging in, changing the password.
Public Class LoginTests
    ''' <summary>
    ''' Fills both boxes and clicks OK. Callers wrap it in Ui.Run and pass "ok" whenever a refusal
    ''' message box is expected.
    ''' </summary>
    Private Shared Sub LogInAs(ByVal name As String, ByVal password As String)
        Dim login As LoginForm1 = Ui.Forms.LoginForm1
        login.UsernameTextBox.Text = name
        login.PasswordTextBox.Text = password
        Ui.Click(login.OK)
    End Sub

    <Fact>
    Public Sub RegisteredUserIsPendingThenLogsInOnceApproved()
        Ui.Start()
        ' Starting without the user is what lets the count at 204 prove that none of the invalid
        ' attempts inserted a row.
        Ui.Exec("delete from usestr where 用户名='reguser'")
        Dim r As ReguseForm = Nothing
        ' Each call opens a new ReguseForm from the login form and keeps the last one in r, so
        ' Butqs can close it at 211.
        Dim register = Sub(name As String, real As String, pw As String, pw1 As String)
                           Ui.Run(Sub()
                                      Ui.Forms.LoginForm1.CheckBox1.Checked = True
                                      Ui.Click(Ui.Forms.LoginForm1.Butreg)
                                      r = Ui.Forms.ReguseForm
                                      r.Texname.Text = name : r.Texname1.Text = real
                                      r.Texpaw.Text = pw : r.Texpaw1.Text = pw1
                                      r.ButOK.PerformClick()
                                  End Sub, "ok")
                       End Sub
        ' Each of these four calls leaves one field empty or the two passwords unequal. Each must
        ' be refused with its own message, and none may add a row.
        register("", "张老师", "pass1", "pass1")
        Assert.True(Ui.Said("请输入用户名"))
        register("reguser", "", "pass1", "pass1")
        Assert.True(Ui.Said("请输入你的真实姓名"))
        register("reguser", "张老师", "", "")
        Assert.True(Ui.Said("请输入密码"))
        register("reguser", "张老师", "pass1", "pass2")
        Assert.True(Ui.Said("两次输入的密码不一样"))
        Assert.Equal(0, Cnt("select count(*) from usestr where 用户名='reguser'"))
        register("reguser", "张老师", "pass1", "pass1")
        Assert.True(Ui.Said("提交成功"))
        ' A new registration is stored unapproved (审核 False), with type 班级.
        Assert.Equal(1, Cnt("select count(*) from usestr where 用户名='reguser' and 审核='False' and 类型='班级'"))
        ' The same user name with other details is refused as a duplicate, and the row count stays
        ' at 1.
        register("reguser", "李老师", "pass2", "pass2")
        Assert.True(Ui.Said("已经有第 reguser 的用户"))
        Assert.Equal(1, Cnt("select count(*) from usestr where 用户名='reguser'"))
        Ui.Run(Sub() r.Butqs.PerformClick())

        ' not yet approved: refused; approved: the password chosen at registration logs in
        Ui.Run(Sub() LogInAs("reguser", "pass1"), "ok")
        Assert.True(Ui.Said("没有此用户或密码不正确"))
        Ui.Exec("update usestr set 审核='True', 单位='一(1)班' where 用户名='reguser'")
        Try
            Ui.Run(Sub() LogInAs("reguser", "pass1"))
            Assert.Equal({"reguser", "pass1", "班级", "一(1)班"}, {use.name, use.paword, use.lx, use.bj})
        Finally
            ' Logging admin back in, even after a failure, leaves the shared session in the state
            ' later tests expect.
            Ui.Run(Sub() LogInAs("admin", "teacher66"))
        End Try
    End Sub

    <Fact>
    Public Sub AdminLogsInToTheMainWindowAndAWrongPasswordIsRefused()
        Ui.Start()
        ' The wrong-password check runs only while the main window is not yet shown, because only
        ' then is the login form the visible one.
        If Not Ui.Run(Function() Ui.Forms.MDIfrom.Visible) Then
            Ui.Run(Sub() LogInAs("admin", "wrong"), "ok")
            Assert.True(Ui.Said("没有此用户或密码不正确"))
            Assert.True(Ui.Run(Function() Ui.Forms.LoginForm1.Visible))
        End If
        Ui.Run(Sub() LogInAs("admin", "teacher66"))
        Ui.Run(Sub()
                   Dim m As MDIfrom = Ui.Forms.MDIfrom
                   Assert.True(m.Visible AndAlso m.MenuStrip.Enabled AndAlso m.UseMenuItem.Available)
                   Assert.Equal({"admin", "管理员", "考勤管理"}, {use.name, use.lx, use.bj})
                   Assert.Contains("admin [考勤管理]", m.StatusStrip.Items(1).Text)
                   ' Status item 4 combines nowxnd, the date, the week number mysz.zc and nowxq in
                   ' exactly this order and spacing.
                   Assert.Contains(nowxnd & " " & CStr(nowdate.Date) & " 第" & mysz.zc & "周 [" & nowxq & "]", m.StatusStrip.Items(4).Text)
               End Sub)
        ' A wrong password is still refused after a successful login.
        Ui.Run(Sub() LogInAs("admin", "wrong"), "ok")
        Assert.True(Ui.Said("没有此用户或密码不正确"))
    End Sub

    <Fact>
    Public Sub PasswordChangeChecksTheOldAndTheNewOnesAndTheNextLoginTakesOnlyTheNew()
        Ui.LogIn()
        ' Each call opens Pwform from PwMItem, fills the old password and the new one twice, and
        ' answers the one resulting message with "ok".
        Dim change = Sub(o As String, n1 As String, n2 As String)
                         Ui.Run(Sub()
                                    Ui.Forms.MDIfrom.PwMItem.PerformClick()
                                    Dim p As Pwform = Ui.Forms.Pwform
                                    p.Texpaw.Text = o : p.Texpaw1.Text = n1 : p.Texpaw2.Text = n2
                                    p.Butsave.PerformClick()
                                End Sub, "ok")
                     End Sub
        change("bad", "newpass1", "newpass1")
        Assert.True(Ui.Said("原密码不正确"))
        change("teacher66", "", "")
        Assert.True(Ui.Said("请输入新密码"))
        change("teacher66", "newpass1", "newpass2")
        Assert.True(Ui.Said("两次输入的新密码不一样"))
        ' The stored password is the admpete encoding, so the plain text is encoded before
        ' comparing. The three refused changes must have left it unchanged.
        Assert.Equal(1, Cnt("select count(*) from usestr where 用户名='admin' and 密码='" & admpete("teacher66") & "'"))
        Try
            change("teacher66", "newpass1", "newpass1")
            Assert.True(Ui.Said("密码修改成功"))
            Assert.Equal("newpass1", use.paword)
            Ui.Run(Sub() LogInAs("admin", "teacher66"), "ok")
            Assert.True(Ui.Said("没有此用户或密码不正确"))
            Ui.Run(Sub() LogInAs("admin", "newpass1"))
            Assert.Equal("newpass1", use.paword)
        Finally
            change("newpass1", "teacher66", "teacher66")
        End Try
        Assert.Equal(1, Cnt("select count(*) from usestr where 用户名='admin' and 密码='" & admpete("teacher66") & "'"))
    End Sub
End Class
