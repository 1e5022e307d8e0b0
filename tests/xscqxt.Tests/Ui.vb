' Test helper: starts the program the way a user does (My.MyApplication on its own UI thread, LoginForm1
' first), runs test steps on that thread, and answers the modal message boxes, input boxes and file
' dialogs that the program opens, keeping their texts in Messages.
Imports System.Reflection
Imports System.Threading
Imports xscqxt.SqlDataProvider

Friend Module Ui
    Public Const Server As String = "127.0.0.1,1433"
    Public ReadOnly Messages As New List(Of String)
    Private ReadOnly answers As New Queue(Of String)
    Private ReadOnly answered As New HashSet(Of Form)
    Private uiForm As Form
    Private WithEvents answerTimer As System.Windows.Forms.Timer

    Public ReadOnly Property Forms As Global.xscqxt.My.MyProject.MyForms
        Get
            Return Global.xscqxt.My.MyProject.Forms
        End Get
    End Property

    ' Starts the program once, with the connection that 保存连接 stores, and waits for its login window.
    Public Sub Start()
        If uiForm IsNot Nothing Then Return
        SaveSetting("xskq", "myserver", "myip", Server)
        SaveSetting("xskq", "myserver", "myuse", "sa")
        SaveSetting("xskq", "myserver", "mypaw", "123456")
        Dim t As New Thread(Sub() Global.xscqxt.My.MyApplication.Main(New String() {}))
        t.IsBackground = True
        t.SetApartmentState(ApartmentState.STA)
        t.Start()
        Dim deadline As Date = Now.AddSeconds(60)
        Do While uiForm Is Nothing AndAlso Now < deadline
            Thread.Sleep(100)
            uiForm = Application.OpenForms.OfType(Of LoginForm1)().FirstOrDefault(Function(f) f.Visible AndAlso f.IsHandleCreated)
        Loop
        If uiForm Is Nothing Then Throw New TimeoutException("the login window did not come up")
        uiForm.Invoke(New MethodInvoker(Sub()
                                            answerTimer = New System.Windows.Forms.Timer With {.Interval = 50}
                                            answerTimer.Start()
                                        End Sub))
    End Sub

    ' Runs a step on the program's UI thread; the given answers go, in order, to the dialogs it opens.
    Public Function Run(Of T)(ByVal f As Func(Of T), ByVal ParamArray answer As String()) As T
        Start()
        SyncLock answers
            answers.Clear()
            For Each a As String In answer : answers.Enqueue(a) : Next
            Messages.Clear()
        End SyncLock
        Dim result As T
        Dim err As Exception = Nothing
        uiForm.Invoke(New MethodInvoker(Sub()
                                            Try
                                                result = f()
                                            Catch ex As Exception
                                                err = ex
                                            End Try
                                        End Sub))
        If err IsNot Nothing Then Throw New Exception("step failed on the UI thread", err)
        Assert.True(answers.Count = 0, "dialogs not seen for answers: " & String.Join(", ", answers) & "; seen: " & String.Join(" / ", Messages))
        Return result
    End Function

    Public Sub Run(ByVal a As Action, ByVal ParamArray answer As String())
        Run(Function()
                a()
                Return True
            End Function, answer)
    End Sub

    ' A user's click on any control, a label or a hidden button too.
    Public Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ' A private handler of a form, run as its event would run it.
    Public Sub Handler(ByVal f As Form, ByVal name As String)
        f.GetType().GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, EventArgs.Empty})
    End Sub

    Public Function Said(ByVal text As String) As Boolean
        Return Messages.Any(Function(m) m.Contains(text))
    End Function

    ' Logs in through LoginForm1 as the given user, unless MDIfrom is already up.
    Public Sub LogIn(Optional ByVal name As String = "admin", Optional ByVal password As String = "teacher66")
        Run(Sub()
                If Forms.MDIfrom.Visible Then Return
                Forms.LoginForm1.UsernameTextBox.Text = name
                Forms.LoginForm1.PasswordTextBox.Text = password
                Forms.LoginForm1.OK.PerformClick()
            End Sub)
    End Sub

    ' A statement run through the program's own SqlDatabase, for setting up and reading back data.
    Public Function Sql(ByVal text As String) As DataTable
        Return New SqlDatabase(myCnn, "t").FillDataset(text, CommandType.Text).Tables(0)
    End Function

    Public Sub Exec(ByVal ParamArray text As String())
        Assert.True(New SqlDatabase(myCnn, "t").ExecuteNonQuery2(text) >= 0)
    End Sub

    Private Iterator Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        For Each child As Control In c.Controls
            Yield child
            For Each grand As Control In AllControls(child) : Yield grand : Next
        Next
    End Function

    Private Function TextOf(ByVal f As Form) As String
        Dim s As String = f.Text & ": "
        Dim fld As FieldInfo = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
        If fld IsNot Nothing Then s &= CStr(fld.GetValue(f))
        For Each l As Label In AllControls(f).OfType(Of Label)() : s &= l.Text & " " : Next
        Return s
    End Function

    Private Sub answerTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles answerTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
            Dim asm As String = f.GetType().Assembly.GetName().Name
            If Not f.Visible OrElse Not f.Modal OrElse (asm <> "System.Windows.Forms" AndAlso asm <> "Microsoft.VisualBasic") OrElse
                Not answered.Add(f) Then Continue For
            Dim a As String = "cancel"
            SyncLock answers
                Messages.Add(TextOf(f))
                If answers.Count > 0 Then a = answers.Dequeue()
            End SyncLock
            If a.StartsWith("text:") OrElse a.StartsWith("file:") Then
                Dim box As Control = If(CType(AllControls(f).OfType(Of ComboBox)().FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown), Control),
                                        AllControls(f).OfType(Of TextBox)().FirstOrDefault())
                box.Text = a.Substring(5)
                ' Posted, so that a dialog the click opens (a file dialog's own question) is answered by a later tick.
                If f.AcceptButton IsNot Nothing Then f.BeginInvoke(New MethodInvoker(AddressOf f.AcceptButton.PerformClick)) Else f.DialogResult = DialogResult.OK
            Else
                f.DialogResult = [Enum].Parse(GetType(DialogResult), a, True)
            End If
        Next
    End Sub
End Module
