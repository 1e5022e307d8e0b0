' The program starts at its login window; 更多 shows 注册/服务器/帮助.
Public Class StartTests
    <Fact>
    Public Sub LoginWindowComesUpAndMoreShowsItsButtons()
        Ui.Start()
        Ui.Run(Sub()
                   Dim login As LoginForm1 = Ui.Forms.LoginForm1
                   ' A hidden login window means an earlier test has already logged in; it is
                   ' shown for these checks and hidden again at the end.
                   Dim loggedIn As Boolean = Not login.Visible
                   If loggedIn Then login.Show()
                   login.CheckBox1.Checked = False
                   Assert.False(login.Butreg.Visible OrElse login.Buttoserver.Visible OrElse login.Buthelp.Visible)
                   login.CheckBox1.Checked = True
                   Assert.True(login.Butreg.Visible AndAlso login.Buttoserver.Visible AndAlso login.Buthelp.Visible)
                   ' Unchecking the box again leaves the window as a later test expects to find
                   ' it.
                   login.CheckBox1.Checked = False
                   If loggedIn Then login.Hide()
               End Sub)
    End Sub
End Class
