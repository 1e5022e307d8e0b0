' The window and view menus, 注册, 关于 and 帮助.
Public Class MainWindowTests
    <Fact>
    Public Sub WindowAndViewMenusArrangeNewWindowsAndToggleTheBars()
        Ui.LogIn()
        Ui.Run(Sub()
                   Dim m As MDIfrom = Ui.Forms.MDIfrom
                   ' Closing all windows first leaves MdiChildren holding only the two new
                   ' windows, so c(0) and c(1) are exactly those.
                   m.CloseAllToolStripMenuItem.PerformClick()
                   m.NewToolStripMenuItem.PerformClick()
                   m.NewToolStripMenuItem.PerformClick()
                   Dim c As Form() = m.MdiChildren
                   Assert.Equal(2, c.Length)
                   Assert.StartsWith("窗口 ", c(1).Text)
                   m.TileVerticalToolStripMenuItem.PerformClick()
                   ' Tile vertical places the windows side by side (same top, different left).
                   ' Tile horizontal stacks them (same left, different top). Cascade offsets both.
                   Assert.True(c(0).Top = c(1).Top AndAlso c(0).Left <> c(1).Left)
                   m.TileHorizontalToolStripMenuItem.PerformClick()
                   Assert.True(c(0).Left = c(1).Left AndAlso c(0).Top <> c(1).Top)
                   m.CascadeToolStripMenuItem.PerformClick()
                   Assert.True(c(0).Left <> c(1).Left AndAlso c(0).Top <> c(1).Top)
                   m.ArrangeIconsToolStripMenuItem.PerformClick()
                   m.CloseAllToolStripMenuItem.PerformClick()
                   Assert.Empty(m.MdiChildren)
                   ' Each item toggles its bar, so two clicks each restore both bars for later
                   ' tests.
                   m.ToolBarToolStripMenuItem.PerformClick()
                   m.StatusBarToolStripMenuItem.PerformClick()
                   Assert.False(m.ToolStrip.Visible OrElse m.StatusStrip.Visible)
                   m.ToolBarToolStripMenuItem.PerformClick()
                   m.StatusBarToolStripMenuItem.PerformClick()
                   Assert.True(m.ToolStrip.Visible AndAlso m.StatusStrip.Visible)
                   m.OpenToolStripMenuItem.PerformClick()
               End Sub, "cancel")
        Assert.Single(Ui.Messages)
    End Sub

    <Fact>
    Public Sub RegistrationShowsTheMachineCodeAndRefusesAKeyThatDoesNotDecode()
        Ui.LogIn()
        Dim key As String = IO.Path.Combine(IO.Path.GetTempPath(), "xscqxt-test.qky")
        IO.File.WriteAllText(key, "bm90IGEga2V5")
        ' Removing the 学校名 row makes the z5 check read only what 注册 wrote. Finally removes it
        ' again.
        Ui.Exec("delete from sztable where xm1='学校名'")
        Try
            Ui.Run(Sub()
                       Ui.Forms.MDIfrom.ZcMeItem.PerformClick()
                       Dim z As ZcForm = Ui.Forms.ZcForm
                       Assert.NotEqual("", z.TextBox1.Text)
                       ' Arbitrary clipboard text is pasted into TextBox3 by Butzt, but Butdr
                       ' stays disabled.
                       Clipboard.SetText("ABCDEFGHIJ")
                       Ui.Click(z.Butzt)
                       Assert.Equal("ABCDEFGHIJ", z.TextBox3.Text)
                       Assert.False(z.Butdr.Enabled)
                       ' The first 20 characters of PassEncode of the machine code, or all of it
                       ' if it is shorter, is the pasted text that enables Butdr.
                       Dim id As String = PassEncode(z.TextBox1.Text)
                       Clipboard.SetText(If(id.Length > 20, id.Substring(0, 20), id))
                       Ui.Click(z.Butzt)
                       Assert.True(z.Butdr.Enabled)
                       z.Butdr.PerformClick()
                       z.TextBox2.Text = "示例中学"
                       z.Butzc.PerformClick()
                       Ui.Click(z.Buthow)
                       z.Close()
                   End Sub, "file:" & key, "yes", "ok", "ok", "ok")
            ' The refusal is shown and success is not. The text shown by Buthow mentions 机器码.
            Assert.True(Ui.Said("注册失败"))
            Assert.False(Ui.Said("注册成功"))
            Assert.True(Ui.Said("机器码"))
            Assert.Equal("bm90IGEga2V5", Ui.Sql("select z5 from sztable where xm1='学校名'").Rows(0)(0))
        Finally
            Ui.Exec("delete from sztable where xm1='学校名'")
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramAndCloses()
        Ui.LogIn()
        Ui.Run(Sub()
                   Ui.Forms.MDIfrom.AboutMenuItem.PerformClick()
                   Dim a As AboutBox1 = Ui.Forms.AboutBox1
                   Assert.True(a.Visible)
                   ' The About box opens as an MDI child of the main window, and its OK button
                   ' hides it.
                   Assert.Same(Ui.Forms.MDIfrom, a.MdiParent)
                   Assert.StartsWith("关于 ", a.Text)
                   Assert.StartsWith("版本 ", a.Labver.Text)
                   a.ButOK.PerformClick()
                   Assert.False(a.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpOpensTheHelpFileBesideTheProgramInAViewer()
        ' The help file beside the executable must exist and start with the four-byte ITSF header,
        ' so a missing or damaged file fails before any window opens.
        Dim data As Byte() = IO.File.ReadAllBytes(IO.Path.Combine(Application.StartupPath, "kqgl.chm"))
        Assert.Equal("ITSF", Text.Encoding.ASCII.GetString(data, 0, 4))
        ' Any running xchm is killed first, so a viewer found later must have been started by this
        ' click.
        For Each p As Process In Process.GetProcessesByName("xchm") : p.Kill() : Next
        Ui.Start()
        Ui.Run(Sub()
                   Ui.Forms.LoginForm1.CheckBox1.Checked = True
                   Ui.Click(Ui.Forms.LoginForm1.Buthelp)
                   Ui.Forms.LoginForm1.CheckBox1.Checked = False
               End Sub)
        Dim viewers As Process() = {}
        ' Polls up to 100 times at 100 ms intervals, about ten seconds in all, then kills the
        ' viewers it found.
        For i As Integer = 1 To 100
            viewers = Process.GetProcessesByName("xchm")
            If viewers.Length > 0 Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.NotEmpty(viewers)
        For Each p As Process In viewers : p.Kill() : Next
    End Sub
End Class
