' The File menu and tool bar (打印, 打印预览, 打印设置, 导出为Excel) and the Edit menu
' (复制, 粘贴) on the grid of the window opened last.
Public Class GridMenuTests
    ' 考勤统计 of 一(1)班 for week 1, with 张三 once late.
    Private Shared Function Stats() As TjForm
        Ui.LogIn()
        Seed()
        Sheet(1)
        Ui.Exec("UPDATE kqtable SET 一1='#' WHERE 学号='S001'")
        CloseForms()
        Return Ui.Run(Function()
                          Ui.Forms.MDIfrom.TSButtj.PerformClick()
                          Ui.Forms.TjForm.Butsave.PerformClick()
                          Return Ui.Forms.TjForm
                      End Function)
    End Function

    <Fact>
    Public Sub PreviewPageSetupAndExport()
        Dim t = Stats()
        Dim m = Ui.Forms.MDIfrom
        Ui.Run(Sub() m.PrintPreviewToolStripMenuItem.PerformClick())
        Assert.Equal(1, Ui.Messages.Count) ' the preview window, closed
        Ui.Run(Sub()
                   Assert.Equal(t.TextBox1.Text, t.Grid1.ReportTitles(1).Text)
                   m.PrintSetupToolStripMenuItem.PerformClick()
               End Sub)
        Assert.True(Ui.Messages.Count = 1 AndAlso Ui.Said("Page Setup"))
        Dim xls = "/tmp/xscqxt-stats.xls"
        IO.File.Delete(xls)
        Ui.Run(Sub() m.SaExcelMenuItem.PerformClick(), "file:" & xls)
        Dim hex = BitConverter.ToString(IO.File.ReadAllBytes(xls))
        For Each s In {"合计", "张三"}
            Assert.Contains(BitConverter.ToString(Text.Encoding.Unicode.GetBytes(s)), hex)
        Next
        Ui.Run(Sub() t.Butcolse.PerformClick())
    End Sub

    ' 打印 on the tool bar sends the grid to the default printer, the cups-pdf queue, which writes a
    ' PDF into ~/PDF.
    <Fact>
    Public Sub PrintWritesPdf()
        Dim t = Stats()
        Dim dir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before = If(IO.Directory.Exists(dir), IO.Directory.GetFiles(dir, "*.pdf"), {})
        Ui.Run(Sub() Ui.Forms.MDIfrom.PrintToolStripButton.PerformClick())
        Assert.Empty(Ui.Messages)
        Dim deadline = Now.AddSeconds(30)
        Dim made As String() = {}
        Do Until made.Length > 0 OrElse Now > deadline
            Threading.Thread.Sleep(500)
            If IO.Directory.Exists(dir) Then made = IO.Directory.GetFiles(dir, "*.pdf").Except(before).ToArray()
        Loop
        Assert.NotEmpty(made)
        Ui.Run(Sub() t.Butcolse.PerformClick())
    End Sub

    ' biprint turns the page to landscape only for a wide table, however often it has printed.
    <Fact>
    Public Sub NarrowTableStaysPortrait()
        Dim t = Stats()
        For i = 1 To 3
            Ui.Run(Sub() Ui.Forms.MDIfrom.PrintPreviewToolStripButton.PerformClick())
            Assert.False(t.Grid1.PageSetup.Landscape, "landscape after " & i & " previews")
        Next
        Ui.Run(Sub() t.Butcolse.PerformClick())
    End Sub

    ' 复制 puts the selected cells on the clipboard, 粘贴 writes them from the selected cell on, into the
    ' open period's column of a sheet, and 保存 keeps them.
    <Fact>
    Public Sub CopyAndPasteSelectedCells()
        Ui.LogIn()
        Seed()
        Sheet(1)
        Ui.Exec("UPDATE kqtable SET " & nowxq.Substring(nowxq.Length - 1) & "1='#' WHERE 学号='S001'")
        Dim k = OpenKq("一(1)班", 1)
        Dim c = KqCol(k, "1")
        Ui.Run(Sub()
                   SelectCells(k.Grid1, c, RowOf(k.Grid1, 3, "S001"))
                   Ui.Forms.MDIfrom.CopyToolStripMenuItem.PerformClick()
                   Assert.Equal("#" & vbCrLf, Clipboard.GetText())
                   SelectCells(k.Grid1, c, RowOf(k.Grid1, 3, "S003"))
                   Ui.Forms.MDIfrom.PasteToolStripMenuItem.PerformClick()
                   k.Butsave.PerformClick()
                   k.Butcolse.PerformClick()
               End Sub, "ok")
        Assert.Equal("#", Rows("SELECT " & nowxq.Substring(nowxq.Length - 1) & "1 FROM kqtable WHERE 学号='S003'"))
    End Sub
End Class
