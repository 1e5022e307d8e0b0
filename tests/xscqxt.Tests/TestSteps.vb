' Steps shared by the tests of the program's windows: data set up through SQL, the forms' grids read and
' selected through the DataGridView inside the grid, child forms closed before a test opens them anew.
Friend Module TestSteps
    Public Function Cnt(ByVal sql As String) As Integer
        Return CInt(Ui.Sql(sql).Rows(0)(0))
    End Function

    ' The rows of a query, each as "a,b,c", in one string separated by ";".
    Public Function Rows(ByVal sql As String) As String
        Return String.Join(";", Ui.Sql(sql).Rows.Cast(Of DataRow).Select(Function(r) String.Join(",", r.ItemArray)))
    End Function

    ' Students 张三, 李四, 王五 in 一(1)班 and 赵六 in 二(1)班; no attendance; the class lists read again.
    Public Sub Seed()
        Ui.Exec("DELETE FROM kqtable", "DELETE FROM stutable",
                "INSERT INTO stutable (姓名,学号,性别,年级,班级) VALUES ('张三','S001','男','一年级','一(1)班')",
                "INSERT INTO stutable (姓名,学号,性别,年级,班级,出生日期) VALUES ('李四','S002','女','一年级','一(1)班','2010-03-05')",
                "INSERT INTO stutable (姓名,学号,性别,年级,班级) VALUES ('王五','S003','男','一年级','一(1)班')",
                "INSERT INTO stutable (姓名,学号,性别,年级,班级) VALUES ('赵六','S101','女','二年级','二(1)班')")
        Ui.Run(Sub() readnjbj())
    End Sub

    ' A sheet of the given week in the current term for every student, as SzForm's 生成 makes it.
    Public Sub Sheet(ByVal week As Integer, Optional ByVal term As String = Nothing)
        Ui.Exec("INSERT INTO kqtable (年级,班级,姓名,学号,性别,学期,周次) SELECT 年级,班级,姓名,学号,性别,'" &
                If(term, nowxnd) & "'," & week & " FROM stutable")
    End Sub

    Public Function View(ByVal g As FlexCell.Grid) As DataGridView
        Return CType(g.Controls(0), DataGridView)
    End Function

    ' The grid's rows, header row first, each as "a|b|c" over columns 1 and up.
    Public Function Lines(ByVal g As FlexCell.Grid) As List(Of String)
        Dim l As New List(Of String)
        For r = 0 To g.Rows - 2
            Dim s As New List(Of String)
            For c = 1 To g.Cols - 1 : s.Add(g.Cell(r, c).Text) : Next
            l.Add(String.Join("|", s))
        Next
        Return l
    End Function

    Public Function ColOf(ByVal g As FlexCell.Grid, ByVal header As String) As Integer
        For c = 1 To g.Cols - 1
            If g.Cell(0, c).Text = header Then Return c
        Next
        Return -1
    End Function

    ' The grid row whose column c holds text (rows come in the database's order).
    Public Function RowOf(ByVal g As FlexCell.Grid, ByVal c As Integer, ByVal text As String) As Integer
        Return Enumerable.Range(1, g.Rows - 2).First(Function(r) g.Cell(r, c).Text = text)
    End Function

    ' Selects the cells of grid column c in the given grid rows, the first one current.
    Public Sub SelectCells(ByVal g As FlexCell.Grid, ByVal c As Integer, ByVal ParamArray rs As Integer())
        Dim v = View(g)
        v.ClearSelection()
        v.CurrentCell = v(c - 1, rs(0) - 1)
        For Each r In rs : v(c - 1, r - 1).Selected = True : Next
    End Sub

    ' A click of the left or right button as the display sends it: the button's down and up messages to the
    ' control's window procedure, at a point of the control (by default its middle).
    Public Sub MouseClick(ByVal c As Control, Optional ByVal p As Point? = Nothing, Optional ByVal right As Boolean = False)
        Dim at = p.GetValueOrDefault(New Point(c.Width \ 2, c.Height \ 2))
        Dim wndProc = GetType(Control).GetMethod("WndProc", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        For Each msg In If(right, {&H204, &H205}, {&H201, &H202})
            wndProc.Invoke(c, {Message.Create(c.Handle, msg, New IntPtr(If(right, 2, 1)), New IntPtr(at.Y << 16 Or at.X))})
        Next
    End Sub

    ' Texts typed on the display's keyboard (xdotool), each followed by Tab, as into the cells of a row.
    Public Sub TypeCells(ByVal ParamArray texts As String())
        For Each t In texts
            For Each args In {"type --delay 20 " & t, "key Tab"}
                Using p = Diagnostics.Process.Start(New Diagnostics.ProcessStartInfo("xdotool", args) With {.UseShellExecute = False})
                    p.WaitForExit()
                End Using
            Next
        Next
        Threading.Thread.Sleep(300)
        Ui.Run(Sub() Application.DoEvents())
    End Sub

    ' A click on the middle of a grid cell.
    Public Sub CellClick(ByVal g As FlexCell.Grid, ByVal r As Integer, ByVal c As Integer, Optional ByVal right As Boolean = False)
        Dim b = View(g).GetCellDisplayRectangle(c - 1, r - 1, False)
        MouseClick(View(g), New Point(b.X + b.Width \ 2, b.Y + b.Height \ 2), right)
    End Sub

    ' Closes what a previous test may have left open: the open instances of the program's child forms.
    Public Sub CloseForms()
        Ui.Run(Sub()
                   cangcell = False
                   For Each f In Application.OpenForms.Cast(Of Form).ToArray()
                       If f IsNot Ui.Forms.MDIfrom AndAlso Not TypeOf f Is LoginForm1 AndAlso f.Visible Then f.Close()
                   Next
               End Sub)
    End Sub

    ' KqForm opened from the menu on the sheet of a class and week; a period chosen unless jcs is "".
    ' The sheet has columns for Monday to Friday only, so on a weekend the test takes Friday.
    Public Function OpenKq(ByVal cls As String, ByVal week As Integer, Optional ByVal jcs As String = "1") As KqForm
        CloseForms()
        Return Ui.Run(Function()
                          If nowxq.EndsWith("六") OrElse nowxq.EndsWith("日") Then nowxq = "星期五"
                          Ui.Forms.MDIfrom.KqMItem.PerformClick()
                          Dim k = Ui.Forms.KqForm
                          k.Combj.SelectedItem = cls
                          k.Comzc.Text = CStr(week)
                          k.Butnew.PerformClick()
                          If jcs <> "" Then k.Combjc.SelectedItem = jcs
                          Return k
                      End Function)
    End Function

    ' The column of a period on the open sheet's day.
    Public Function KqCol(ByVal k As KqForm, ByVal jcs As String) As Integer
        Return ColOf(k.Grid1, nowxq.Substring(nowxq.Length - 1) & jcs)
    End Function

    ' Runs open on the UI thread and gives back the texts of the program's own modal windows of type T
    ' that it shows, closing each one once no message box is over it.
    Public Function ModalTexts(Of T As Form)(ByVal open As Action, ByVal ParamArray answer As String()) As List(Of String)
        Dim seen As New List(Of String)
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    If Application.OpenForms.Cast(Of Form).Any(Function(f) f.Modal AndAlso f.Visible AndAlso Not TypeOf f Is T) Then Return
                                    For Each f In Application.OpenForms.OfType(Of T).Where(Function(x) x.Visible).ToArray()
                                        seen.Add(f.Text & ": " & String.Join(" ", f.Controls.OfType(Of TextBox).Select(Function(b) b.Text)))
                                        f.Close()
                                    Next
                                End Sub
        Ui.Run(Sub()
                   closer.Start()
                   open()
                   closer.Stop()
               End Sub, answer)
        Return seen
    End Function
End Module
