' Server settings, the connection file, and 新建数据库 where no Windows server is.
Public Class ConnectionTests
    Private Shared Function OpenServerForm() As ServerForm
        Ui.Forms.LoginForm1.CheckBox1.Checked = True
        Ui.Click(Ui.Forms.LoginForm1.Buttoserver)
        Ui.Forms.LoginForm1.CheckBox1.Checked = False
        Ui.Forms.ServerForm.Rad1.Checked = True
        Return Ui.Forms.ServerForm
    End Function

    <Fact>
    Public Sub TestConnectionShowsVersionOrFailureAndSaveStoresIt()
        Ui.Start()
        ' Clearing the stored server address first means the check at the end can only pass if
        ' this test's save wrote it.
        SaveSetting("xskq", "myserver", "myip", "")
        Dim s As ServerForm = Nothing
        Ui.Run(Sub()
                   s = OpenServerForm()
                   ' A wrong password comes first, so Label2 must show the failure text before the
                   ' right password is tried on the same form.
                   s.Tex1.Text = Ui.Server : s.Texuse.Text = "sa" : s.Texpaw.Text = "wrong"
                   s.Button2.PerformClick()
                   Assert.StartsWith("连接失败", s.Label2.Text)
               End Sub, "yes", "ok")
        Ui.Run(Sub()
                   s.Texpaw.Text = "123456"
                   s.Button2.PerformClick()
                   Assert.StartsWith("服务器版本：", s.Label2.Text)
                   ' Button1 stores the settings. Afterwards the registry holds the address and
                   ' password, and myCnn must already carry the new password, as the last three
                   ' assertions check.
                   s.Button1.PerformClick()
                   s.Close()
               End Sub, "yes", "yes", "ok")
        Assert.True(Ui.Said("保存成功"))
        Assert.Equal(Ui.Server, GetSetting("xskq", "myserver", "myip", ""))
        Assert.Equal("123456", GetSetting("xskq", "myserver", "mypaw", ""))
        Assert.Contains("Password =123456;", myCnn)
    End Sub

    <Fact>
    Public Sub ConnectionFileWrittenBySzFormIsReadBackByServerForm()
        Ui.LogIn()
        ' The file is deleted first so that Exists can only pass if SzForm's Button2 wrote it in
        ' this test.
        Dim ket As String = IO.Path.Combine(IO.Path.GetTempPath(), "xscqxt-test.ket")
        IO.File.Delete(ket)
        fipstr = Ui.Server : fuseid = "sa" : fusepaw = "123456"
        Ui.Run(Sub()
                   Ui.Forms.MDIfrom.JbMItem.PerformClick()
                   Ui.Forms.SzForm.Button2.PerformClick()
                   Ui.Forms.SzForm.Close()
               End Sub, "file:" & ket, "ok")
        Assert.True(IO.File.Exists(ket))
        ' The server name must not appear as plain text in the written file.
        Assert.DoesNotContain(Ui.Server, IO.File.ReadAllText(ket))
        ' Clearing the three globals means the values compared at the end can only have been read
        ' back from the file by ServerForm through Rad4 and Butnet.
        fipstr = "" : fuseid = "" : fusepaw = ""
        Ui.Run(Sub()
                   Dim s As ServerForm = OpenServerForm()
                   s.Rad4.Checked = True
                   s.Butnet.PerformClick()
                   s.Button2.PerformClick()
                   Assert.StartsWith("服务器版本：", s.Label2.Text)
                   s.Close()
               End Sub, "file:" & ket, "ok")
        Assert.Equal({Ui.Server, "sa", "123456"}, {fipstr, fuseid, fusepaw})
    End Sub

    <Fact>
    Public Sub NewDatabaseEndsInTheCodesOwnMessagesHere()
        Ui.Start()
        ' Butdbase leaves myCnn as an integrated-security string, so the SQL-login string is kept
        ' here and put back in Finally for the tests that follow.
        Dim keep As String = myCnn
        Try
            Ui.Run(Sub()
                       Dim s As ServerForm = OpenServerForm()
                       s.Butdbase.PerformClick()
                       ' No database file exists at that path, so the code's own missing-file
                       ' message is expected rather than an exception.
                       Assert.True(Ui.Said("没有找到文件：D:\mydata\studkq.mdf"))
                       Ui.Click(s.Label4)
                       s.Close()
                   End Sub)
            Assert.Contains("Integrated Security=True", myCnn)
            Assert.True(Ui.Said("数据表创建成功"))
        Finally
            myCnn = keep
        End Try
    End Sub
End Class
