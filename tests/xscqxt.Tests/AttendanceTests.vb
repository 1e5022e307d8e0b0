' 考勤操作 (KqForm, CxsxxForm), 考勤浏览 (LlForm), 考勤统计 (TjForm), from their menus.
Public Class AttendanceTests
    ' Marks the given grid rows of the period's column through the sheet's context menu item.
    Private Shared Sub Mark(ByVal k As KqForm, ByVal jcs As String, ByVal item As ToolStripItem, ByVal ParamArray rs As Integer())
        SelectCells(k.Grid1, KqCol(k, jcs), rs)
        item.PerformClick()
    End Sub

    Private Shared Function Marks(ByVal jcs As String) As String
        Return Rows("SELECT 学号,COALESCE(" & nowxq.Substring(nowxq.Length - 1) & jcs & ",'') FROM kqtable WHERE 班级='一(1)班' ORDER BY 学号")
    End Function

    ' The sheet of a class and week; the chosen period's column opens; 迟到 marks the selected rows;
    ' 保存 stores them; 查学生信息 shows the selected student, or says that the student is gone.
    <Fact>
    Public Sub MarkSaveAndStudentInfo()
        Ui.LogIn()
        Seed()
        Sheet(1)
        Dim k = OpenKq("一(1)班", 1)
        Dim marked As String() = Nothing
        Ui.Run(Sub()
                   Assert.Equal("共 3 人", k.Labers.Text)
                   Assert.Equal("一(1)班第1 " & nowxq & "考核表", k.TextBox1.Text)
                   Assert.Equal({KqCol(k, "1")}, Enumerable.Range(1, k.Grid1.Cols - 1).Where(Function(i) Not k.Grid1.Column(i).Locked))
                   Mark(k, "1", k.Mencd, 1, 2)
                   marked = {k.Grid1.Cell(1, 3).Text, k.Grid1.Cell(2, 3).Text}
                   k.Butsave.PerformClick()
               End Sub, "ok")
        Assert.True(Ui.Said("保存成功"))
        Assert.Equal(String.Join(";", {"S001", "S002", "S003"}.Select(Function(x) x & "," & If(marked.Contains(x), "#", ""))), Marks("1"))
        Ui.Exec("DELETE FROM stutable WHERE 学号='S003'")
        Dim seen = ModalTexts(Of CxsxxForm)(Sub()
                                                For Each xh In {"S002", "S003"}
                                                    SelectCells(k.Grid1, 3, RowOf(k.Grid1, 3, xh))
                                                    k.xsxxMIt.PerformClick()
                                                Next
                                            End Sub, "ok")
        Assert.Contains("学号：S002", seen(0))
        Assert.Contains("出生日期：2010-03-05", seen(0))
        Assert.Contains("没有找到学号为 S003 的学生", seen(1))
        Assert.True(Ui.Said("没有找到学号为 S003 的学生！"))
        Ui.Run(Sub() k.Butcolse.PerformClick())
        Assert.True(k.IsDisposed)
    End Sub

    ' With the mouse: a click on a student's cell of the open column, then the right button on it begins no
    ' edit, and the mark picked from the menu is the one 保存 stores; an edit begun by a second click on the
    ' cell does not undo the mark picked after it either.
    <Fact>
    Public Sub MarkPickedAfterRightClickIsSaved()
        Ui.LogIn()
        Seed()
        Sheet(1)
        Dim k = OpenKq("一(1)班", 1)
        Dim mark = Sub(xh As String, clicks As Integer, item As ToolStripItem)
                       Dim r = RowOf(k.Grid1, 3, xh)
                       For i = 1 To clicks : CellClick(k.Grid1, r, KqCol(k, "1")) : Next
                       Assert.Equal(clicks > 1, View(k.Grid1).IsCurrentCellInEditMode)
                       CellClick(k.Grid1, r, KqCol(k, "1"), True)
                       Assert.Equal(clicks > 1, View(k.Grid1).IsCurrentCellInEditMode)
                       item.PerformClick()
                   End Sub
        Ui.Run(Sub()
                   mark("S002", 1, k.Mengk)
                   mark("S003", 2, k.Mencd)
                   k.Butsave.PerformClick()
               End Sub, "ok")
        Assert.Equal("S001,;S002," & lxfh(4) & ";S003," & lxfh(0), Marks("1"))
    End Sub

    ' Marking refuses a sheet with no period chosen, and a column other than the chosen period's; each
    ' of the five marks writes its sign; choosing another period closes the one chosen before.
    <Fact>
    Public Sub MarkingRefusesMissingOrOtherPeriod()
        Ui.LogIn()
        Seed()
        Sheet(1)
        Dim k = OpenKq("一(1)班", 1, "")
        Ui.Run(Sub()
                   Mark(k, "1", k.Mencd, 1)
                   k.Combjc.SelectedItem = "1"
                   Mark(k, "2", k.Mengk, 1)
                   Assert.Equal("", String.Concat({1, 2, 3}.Select(Function(r) k.Grid1.Cell(r, KqCol(k, "1")).Text & k.Grid1.Cell(r, KqCol(k, "2")).Text)))
               End Sub, "ok", "ok")
        Assert.True(Ui.Said("请在窗口左侧先选择要考勤的节次") AndAlso Ui.Said("你现在考勤的节次与左侧选择的节次不一致"))
        Ui.Run(Sub()
                   Dim items = {k.Mencd, k.Menzt, k.Menbj, k.Mensj, k.Mengk}
                   For i = 0 To 4
                       Mark(k, "1", items(i), 2)
                       Assert.Equal(lxfh(i), k.Grid1.Cell(2, KqCol(k, "1")).Text)
                   Next
                   k.Combjc.SelectedItem = "7"
                   k.Combjc.SelectedItem = "1"
                   Assert.False(k.Grid1.Column(KqCol(k, "1")).Locked)
                   Assert.True(k.Grid1.Column(KqCol(k, "7")).Locked, "the column of the period chosen before stays open")
                   Assert.NotEqual(Color.Beige, View(k.Grid1)(KqCol(k, "7") - 1, 0).Style.BackColor)
               End Sub)
    End Sub

    ' Closing a sheet with marks not saved asks: 否 keeps it open, 是 closes it without saving;
    ' after 保存 it closes without asking.
    <Fact>
    Public Sub ClosingUnsavedSheetAsks()
        Ui.LogIn()
        Seed()
        Sheet(1)
        Dim k = OpenKq("一(1)班", 1)
        Ui.Run(Sub()
                   Mark(k, "1", k.Menbj, RowOf(k.Grid1, 3, "S001"))
                   k.Butcolse.PerformClick()
                   Assert.True(k.Visible)
                   k.Butsave.PerformClick()
                   k.Butcolse.PerformClick()
                   Assert.True(k.IsDisposed)
               End Sub, "no", "ok")
        Assert.True(Ui.Said("考勤未保存，是否关闭?"))
        k = OpenKq("一(1)班", 1)
        Ui.Run(Sub()
                   Mark(k, "1", k.Mensj, RowOf(k.Grid1, 3, "S002"))
                   k.Butcolse.PerformClick()
                   Assert.True(k.IsDisposed)
               End Sub, "yes")
        Assert.Equal("S001,O;S002,;S003,", Marks("1"))
    End Sub

    ' A save that fails says so and keeps the marks, and closing still asks: a text too long for its
    ' column, then the sheet's rows deleted meanwhile.
    <Fact>
    Public Sub FailedSaveSaysSoAndKeepsMarks()
        Ui.LogIn()
        Seed()
        Sheet(1)
        Dim k = OpenKq("一(1)班", 1)
        Ui.Run(Sub()
                   Mark(k, "1", k.Mengk, 2)
                   k.Grid1.Cell(1, KqCol(k, "1")).Text = "迟到迟到迟到迟到迟到迟"
                   k.Butsave.PerformClick()
                   Assert.Equal(lxfh(4), k.Grid1.Cell(2, KqCol(k, "1")).Text)
                   k.Grid1.Cell(1, KqCol(k, "1")).Text = lxfh(0)
               End Sub, "ok")
        Assert.True(Ui.Said("保存失败"))
        Ui.Exec("DELETE FROM kqtable")
        Ui.Run(Sub()
                   k.Butsave.PerformClick()
                   k.Butcolse.PerformClick()
               End Sub, "ok", "yes")
        Assert.Equal(2, Ui.Messages.Count)
        Assert.True(Ui.Said("考勤未保存"))
    End Sub

    ' On a day that the sheet has no columns for, the failed query is shown rather than an empty sheet.
    <Fact>
    Public Sub SheetOfADayWithoutColumnsSaysWhy()
        Ui.LogIn()
        Seed()
        Sheet(1)
        CloseForms()
        Dim keep = nowxq
        Try
            Ui.Run(Sub()
                       nowxq = "星期六"
                       Ui.Forms.MDIfrom.KqMItem.PerformClick()
                   End Sub, "ok", "ok")
            Assert.True(Ui.Said("六早"))
        Finally
            nowxq = keep
            CloseForms()
        End Try
    End Sub

    ' 考勤浏览: the class and week chosen, the checked weekdays' ten columns each.
    <Fact>
    Public Sub BrowseShowsCheckedDays()
        Ui.LogIn()
        Seed()
        Sheet(1)
        Sheet(2)
        Ui.Exec("UPDATE kqtable SET 一1='#',三二='X',二1='O' WHERE 学号='S001' AND 周次=2")
        CloseForms()
        Ui.Run(Sub()
                   Ui.Forms.MDIfrom.KqllMItem.PerformClick()
                   Dim l = Ui.Forms.LlForm
                   Assert.Equal({1, 2}, l.Comzc.Items.Cast(Of Integer).OrderBy(Function(i) i))
                   l.Combj.SelectedItem = "一(1)班"
                   l.Comzc.SelectedItem = 2
                   l.Chexq.SetItemChecked(0, True)
                   l.Chexq.SetItemChecked(2, True)
                   l.Butsave.PerformClick()
                   Dim days = String.Join("|", {"一", "三"}.SelectMany(Function(d) jc.Select(Function(j) d & j)))
                   Assert.Equal("ID|姓名|学号|班级|性别|周次|" & days, Lines(l.Grid1)(0))
                   Assert.Equal({"S001", "S002", "S003"}, Lines(l.Grid1).Skip(1).Select(Function(x) x.Split("|"c)(2)).OrderBy(Function(x) x))
                   Dim r = RowOf(l.Grid1, 3, "S001")
                   Assert.Equal("#X", l.Grid1.Cell(r, ColOf(l.Grid1, "一1")).Text & l.Grid1.Cell(r, ColOf(l.Grid1, "三二")).Text)
                   Assert.Equal("一(1)班 第2周 星期一 星期三 考勤表", l.TextBox1.Text)
                   l.Cheall.Checked = True
                   l.Butsave.PerformClick()
                   Assert.Equal(7 + 50, l.Grid1.Cols)
                   l.Butcolse.PerformClick()
               End Sub)
    End Sub

    ' 考勤统计: each student's count of every mark over the chosen weeks, and the total.
    Private Shared Function Tj(ByVal cls As String, ByVal z1 As Integer, ByVal z2 As Integer) As List(Of String)
        Return Ui.Run(Function()
                          Dim t = Ui.Forms.TjForm
                          t.Combj.SelectedItem = cls
                          t.Comzc.SelectedItem = z1
                          t.Comzc1.SelectedItem = z2
                          t.Butsave.PerformClick()
                          Return Lines(t.Grid1)
                      End Function)
    End Function

    Private Shared Sub TjSeed()
        Ui.LogIn()
        Seed()
        Sheet(1)
        Sheet(2)
        Sheet(1, "2000-2001(1)")
        Ui.Exec("UPDATE kqtable SET 一1='#',一2=' # ',三5='X' WHERE 学号='S001' AND 周次=1",
                "UPDATE kqtable SET 二早='*',二1='?' WHERE 学号='S002' AND 周次=1",
                "UPDATE kqtable SET 五二='O' WHERE 学号='S001' AND 周次=2",
                "UPDATE kqtable SET 四7='$',一1='X' WHERE 学号 IN ('S003','S101') AND 周次=2",
                "UPDATE kqtable SET 一1='X' WHERE 学期='2000-2001(1)'")
        CloseForms()
        Ui.Run(Sub() Ui.Forms.MDIfrom.KqtjMItem.PerformClick())
    End Sub

    <Fact>
    Public Sub StatisticsCountMarks()
        TjSeed()
        Assert.Equal({"学号|姓名|迟到|早退|病假|事假|旷课|合计", "S001|张三|2|0|1|0|1|4", "S002|李四|0|1|0|0|0|1", "S003|王五|0|0|0|1|1|2"},
                     Tj("一(1)班", 1, 2))
        Ui.Run(Sub()
                   Assert.Equal("共 3 人", Ui.Forms.TjForm.Labers.Text)
                   Assert.Equal("一(1)班 " & nowxnd & " 第1-2周考勤统计表", Ui.Forms.TjForm.TextBox1.Text)
                   Ui.Forms.TjForm.Butcolse.PerformClick()
               End Sub)
    End Sub

    ' Only the chosen weeks (in either order), the current term and the chosen class count.
    <Fact>
    Public Sub StatisticsCountOnlyChosenWeeksTermAndClass()
        TjSeed()
        Assert.Equal(Tj("一(1)班", 1, 2), Tj("一(1)班", 2, 1))
        Assert.Equal({"S001|张三|0|0|1|0|0|1", "S002|李四|0|0|0|0|0|0", "S003|王五|0|0|0|1|1|2"}, Tj("一(1)班", 2, 2).Skip(1))
        Assert.Equal({"S101|赵六|0|0|0|1|1|2"}, Tj("二(1)班", 1, 2).Skip(1))
        Ui.Run(Sub() Ui.Forms.TjForm.Butcolse.PerformClick())
    End Sub
End Class
