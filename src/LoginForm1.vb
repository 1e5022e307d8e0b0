' Signs a user in by checking the entered name and password against the usestr table, over the
' connection string that the Load handler builds from registry settings. The password goes through
' admpete before the query compares it. A matching row fills the fields of use, hides this form
' and shows MDIfrom. A checkbox reveals the register, server-setup and help buttons, and the help
' button opens the help file next to the executable.
Imports xscqxt.SqlDataProvider
Imports System.Data.SqlClient


Public Class LoginForm1

    ''' <summary>
    ''' Holds the unit name read from the registry at load; it is only used for the title label.
    ''' </summary>
    Private mstse As String = ""

    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        Dim myusnam As String = UsernameTextBox.Text.Trim
        Dim mypword As String = PasswordTextBox.Text.Trim
        Dim sql As String
        ' Checks the values after trimming, so input of only spaces counts as empty and jumps past
        ' the query to the end of the Sub.
        If myusnam = "" Or mypword = "" Then
            MsgBox("请输入用户名或密码！")
            GoTo nomyoptions

        End If
        mypword = admpete(mypword)

        Try
            sql = "select count(用户名) from usestr where 用户名 = @usnam and 密码 = @pword and 审核='" & shenhe & "'"

            sql = "select ID,用户名,姓名,密码,审核,类型,单位 from usestr where 用户名 = @usnam and 密码 = @pword and 审核='" & shenhe & "'"
            Using cnn As New SqlConnection(myCnn)
                Using cmd As New SqlCommand(sql, cnn)
                    cmd.Parameters.AddWithValue("@usnam", myusnam)
                    cmd.Parameters.AddWithValue("@pword", mypword)
                    cnn.Open()
                    Using drs As SqlDataReader = cmd.ExecuteReader()
                        ' Reads only the first row. When no row matches, Read returns False and
                        ' the Item call below throws, so the general Catch shows the
                        ' wrong-credentials message.
                        Do While drs.Read
                            Exit Do
                        Loop
                        If Not IsDBNull(drs.Item(0)) Then

                            use.name = myusnam
                            use.paword = PasswordTextBox.Text.Trim
                            ' Indexes follow the select list: ID is 0, 类型 is 5 and 单位 is 6.
                            use.bj = drs.Item(6)
                            use.id = drs.Item(0)
                            use.lx = drs.Item(5)
                            Me.Hide()
                            MDIfrom.Show()

                        End If
                    End Using
                End Using
            End Using
        Catch ex As SqlException
            ' A failed connection or query is shown as it is, not as a wrong password.
            MsgBox("与服务器连接失败，请在登录窗口/更多/服务器下，配置与服务器的连接" & hcf & ex.Message)
        Catch ex As Exception
            ' Any other exception in the Try ends here and gets the same message.
            MessageBox.Show("没有此用户或密码不正确，请重新输入密码", "提示信息", MessageBoxButtons.OK)
            PasswordTextBox.Text = ""
            PasswordTextBox.Focus()
        End Try

nomyoptions:
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        ' End stops the whole application after the form closes, not just this window.
        Me.Close()
        End

    End Sub

    Private Sub LoginForm1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Butreg.Visible = False
        Buttoserver.Visible = False
        Buthelp.Visible = False

        '#如果不加以下四句 那么第一次登陆时将不能注册
        Try
            ' Each GetSetting returns an empty string when the key is absent, so a first run
            ' builds a connection string with empty parts.
            fipstr = GetSetting("xskq", "myserver", "myip", "") '从注册表中读取服务器地址
            fuseid = GetSetting("xskq", "myserver", "myuse", "") '从注册表中读取账号
            fusepaw = GetSetting("xskq", "myserver", "mypaw", "") '从注册表中读取密码

            ' OK_Click opens its connection with this string, so it depends on Load running first.
            myCnn = "Data Source=tcp:" & fipstr & ";Initial Catalog =studkq.mdf;User Id =" + fuseid + ";Password =" + fusepaw + ";" '链接登录字符串
            mstse = GetSetting("mysgse", bmhstr, myxxna, "") '从注册表中 读单位名称
            ' The title label keeps its designer text unless a unit name is stored.
            If mstse <> "" Then
                Label1.Text = mstse + "学生考勤系统"
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub Buttoserver_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buttoserver.Click
        ServerForm.StartPosition = FormStartPosition.Manual
        ' Places ServerForm one form-width to the left; with this form at X=500 and width 300, it
        ' opens at X=200.
        Dim mixsx As Integer = Me.Location.X - Me.Width
        Dim myix As Integer = Me.Location.Y
        ServerForm.Location = New Point(mixsx, myix)
        ServerForm.Show()
    End Sub

    Private Sub Butreg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butreg.Click
        ReguseForm.StartPosition = FormStartPosition.Manual


        ' Places ReguseForm directly to the right of this form, at the same height.
        Dim mixsx As Integer = Me.Location.X + Me.Width
        Dim myix As Integer = Me.Location.Y
        ReguseForm.Location = New Point(mixsx, myix)

        ReguseForm.Show()


    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged
        ' The three buttons hidden in Load all follow the checkbox state.
        Buthelp.Visible = CheckBox1.Checked
        Butreg.Visible = CheckBox1.Checked
        Buttoserver.Visible = CheckBox1.Checked

    End Sub

    Private Sub Butdbase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Buthelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Buthelp.Click
        Dim helpname As String = Application.StartupPath

        ' Adds a separator only when one is missing, so "C:\App" becomes "C:\App\kqgl.chm".
        If helpname.Last = "\" Then
        Else
            helpname = helpname + "\"

        End If
        helpname = helpname + "kqgl.chm"
        Try
            System.Diagnostics.Process.Start(helpname)
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono's shell execute does not hand a document to its viewer; xdg-open does.
            System.Diagnostics.Process.Start("xdg-open", """" & helpname.Replace("\", "/") & """")
        End Try
    End Sub
End Class
