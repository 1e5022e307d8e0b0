' 学生信息 (stueform) from the 学生信息 menu.
Public Class StudentTests
    Private Shared Function OpenForm() As stueform
        CloseForms()
        Return Ui.Run(Function()
                          Ui.Forms.MDIfrom.stuinfmenu.PerformClick()
                          Return Ui.Forms.stueform
                      End Function)
    End Function

    ' Types a student into the grid's last row, as a user does.
    Private Shared Sub EnterStudent(ByVal s As stueform, ByVal name As String, ByVal xh As String, ByVal bj As String)
        Dim v = View(s.Gridxj)
        v(1, v.Rows.Count - 1).Value = name
        v(2, v.Rows.Count - 2).Value = xh
        v(5, v.Rows.Count - 2).Value = bj
    End Sub

    <Fact>
    Public Sub ListAddDeleteSaveAndExportTemplate()
        Ui.LogIn()
        Seed()
        Dim s = OpenForm()
        Ui.Run(Sub()
                   Assert.Equal("4 人", s.Labrs.Text)
                   Assert.Equal("ID|姓名|学号|性别|年级|班级|住址", Lines(s.Gridxj)(0))
                   Assert.EndsWith("|赵六|S101|女|二年级|二(1)班|", Lines(s.Gridxj)(4))
                   s.Button1.PerformClick()
                   EnterStudent(s, "孙七", "S004", "一(1)班")
                   s.Button17.PerformClick()
               End Sub, "ok", "ok")
        Assert.True(Ui.Said("请直接在最后一行录入") AndAlso Ui.Said("保存成功"))
        Assert.Equal("孙七,一(1)班", Rows("SELECT 姓名,班级 FROM stutable WHERE 学号='S004'"))
        Ui.Run(Sub()
                   Assert.Equal("5 人", s.Labrs.Text)
                   Dim v = View(s.Gridxj)
                   v.CurrentCell = v(2, RowOf(s.Gridxj, 3, "S002") - 1)
                   s.Button18.PerformClick()
                   Assert.Equal(1, Cnt("SELECT COUNT(*) FROM stutable WHERE 学号='S002'"))
                   s.Button17.PerformClick()
               End Sub, "ok")
        Assert.Equal("S001,S003,S004,S101", Rows("SELECT 学号 FROM stutable ORDER BY 学号").Replace(";", ","))
        Dim xls = "/tmp/xscqxt-students.xls"
        IO.File.Delete(xls)
        Ui.Run(Sub() s.OutexcelBut.PerformClick(), "file:" & xls)
        Dim bytes = IO.File.ReadAllBytes(xls)
        Assert.Equal(New Byte() {&HD0, &HCF, &H11, &HE0}, bytes.Take(4).ToArray())
        Assert.Contains(BitConverter.ToString(Text.Encoding.Unicode.GetBytes("孙七")), BitConverter.ToString(bytes))
        Ui.Run(Sub() s.Button4.PerformClick())
        Assert.True(s.IsDisposed)
    End Sub

    ' With the mouse and keys: after 新增's message, and after 保存's, a click on the last row's 姓名 cell gives
    ' the grid the keyboard, and the student typed there is saved.
    <Fact>
    Public Sub StudentTypedAfterMessageIsSaved()
        Ui.LogIn()
        Seed()
        Dim s = OpenForm()
        Ui.Run(Sub() MouseClick(s.Button1), "ok")
        For Each xh In {"S004", "S005"}
            Ui.Run(Sub() CellClick(s.Gridxj, s.Gridxj.Rows - 1, 2))
            TypeCells("Sun" & xh, xh)
            Ui.Run(Sub() MouseClick(s.Button17), "ok")
        Next
        Assert.Equal("SunS004,S004;SunS005,S005", Rows("SELECT 姓名,学号 FROM stutable WHERE 学号 IN ('S004','S005') ORDER BY 学号"))
        Ui.Run(Sub() s.Button4.PerformClick())
    End Sub

    ' upset: a key that is taken makes SQL Server's error 2627; the save is refused with its message.
    ' The identity's next value is taken first by a row inserted with that ID.
    <Fact>
    Public Sub SaveWithTakenIdIsRefused()
        Ui.LogIn()
        Seed()
        Ui.Exec("INSERT INTO stutable (姓名,学号,班级) VALUES ('临时','S900','一(1)班')")
        Dim id = Cnt("SELECT MAX(ID) FROM stutable")
        Ui.Exec("DELETE FROM stutable WHERE 学号='S900'",
                "INSERT INTO stutable (ID,姓名,学号,班级) VALUES (" & id + 1 & ",'周八','S005','一(1)班')")
        Dim s = OpenForm()
        Ui.Run(Sub()
                   EnterStudent(s, "孙七", "S004", "一(1)班")
                   s.Button17.PerformClick()
               End Sub, "ok", "ok")
        Assert.True(Ui.Said("保存失败") AndAlso Ui.Said("主键字段内容重复"))
        Assert.Equal(0, Cnt("SELECT COUNT(*) FROM stutable WHERE 学号='S004'"))
        Assert.Equal(5, Cnt("SELECT COUNT(*) FROM stutable"))
        Ui.Run(Sub() s.Button4.PerformClick())
    End Sub

    ' A save that fails keeps what was typed in the grid, for the user to mend and save again.
    <Fact>
    Public Sub FailedSaveKeepsTypedStudent()
        Ui.LogIn()
        Seed()
        Dim s = OpenForm()
        Ui.Run(Sub()
                   EnterStudent(s, "孙七", Nothing, "一(1)班")
                   s.Button17.PerformClick()
                   Assert.Equal(RowOf(s.Gridxj, 2, "孙七"), s.Gridxj.Rows - 2)
                   View(s.Gridxj)(2, s.Gridxj.Rows - 3).Value = "S004"
                   s.Button17.PerformClick()
                   s.Button4.PerformClick()
               End Sub, "ok", "ok")
        Assert.True(Ui.Said("保存失败") AndAlso Ui.Said("保存成功"))
        Assert.Equal("孙七,一(1)班", Rows("SELECT 姓名,班级 FROM stutable WHERE 学号='S004'"))
    End Sub

    ' 从Excel导入 reads the sheet through OleDb, which Mono does not implement: the reader fails, the
    ' error is shown and nothing is imported.
    <Fact>
    Public Sub ExcelImportFailsAndImportsNothing()
        Ui.LogIn()
        Seed()
        Dim s = OpenForm()
        Dim xls = "/tmp/xscqxt-import.xls"
        IO.File.Delete(xls)
        Ui.Run(Sub() s.OutexcelBut.PerformClick(), "file:" & xls)
        Ui.Run(Sub()
                   s.InExcelBut.PerformClick()
                   Assert.True(s.Gridxj.AutoRedraw, "the grid stays without redraw after the notice is cancelled")
               End Sub, "cancel")
        Ui.Run(Sub() s.InExcelBut.PerformClick(), "ok", "file:" & xls, "ok", "ok")
        Assert.True(Ui.Said("Sheet1") AndAlso Ui.Said("导入的行数：0"))
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Ui.Run(Sub()
                   Assert.Equal(4, s.Gridxj.Rows - 2)
                   s.Button17.PerformClick()
                   s.Button4.PerformClick()
               End Sub, "ok")
        Assert.Equal(4, Cnt("SELECT COUNT(*) FROM stutable"))
    End Sub
End Class
