' Loads the student table into a bound grid and lets the user add rows by hand or from an Excel
' sheet, delete the current row, export the grid to Excel, and save. star builds the query and
' fills sbxj.ds, and the Load handler runs it before any button can be used. Import and save both
' work on the stutable table inside sbxj.ds, so imported rows stay unsaved until Button17 calls
' upset. yndr records that an import happened, so the reload after a save can also call readnjbj.
Imports System.Data.SqlClient

Public Class stueform
    Dim sbxj As SqlDataProvider.SqlDatabase
    Dim xjstr As String = "SELECT * FROM stutable order by 年级 asc ,班级 asc "
    Dim tbxj As String = "stutable"
    Dim tb As DataTable

    ''' <summary>
    ''' Default column list; star swaps it for xsfelx plus any parent columns found, and keeps 住址
    ''' last.
    ''' </summary>
    Dim xsfel As String = "ID,姓名,学号,性别,年级,班级,住址"
    Dim xsfelx As String = "ID,姓名,学号,性别,年级,班级"

    Dim yndr As Boolean = False


    ''' <summary>
    ''' Appends each Excel row to the bound table by column position. Only the 学号 and 姓名 columns are
    ''' looked up by name, and nothing is written to the database here.
    ''' </summary>
    Private Sub InExcelBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InExcelBut.Click

        Dim myopenexcel As OpenFileDialog        '文件选择
        Dim Geshanch As Integer
        Dim grsr As String
        Dim grsb As String
        Dim biaoname As String
        Dim beizhu As String
        Dim lmbz As String
        Dim dcbz As String = ""
        Dim drbz As String = ""
        Dim xhs As Integer = Gridxj.Rows - 2
        Dim cgdrs As Integer = 0
        Dim bcgdrs As Integer = 0
        ' Joins the grid header texts with commas and no trailing comma. For example, headers ID,
        ' 姓名, 学号 give "ID,姓名,学号", which is passed to the sheet reader.
        For i = 1 To Gridxj.Cols - 1
            If i < Gridxj.Cols - 1 Then
                dcbz = dcbz & Gridxj.Cell(0, i).Text & ","
            Else
                dcbz = dcbz & Gridxj.Cell(0, i).Text
            End If
        Next i
        myopenexcel = New OpenFileDialog()  '打开文件窗口
        myopenexcel.FileName = ""
        myopenexcel.Filter = "Excel files (*.xls)|*.xls|Excel files (*.xlsx)|*.xlsx|All files (*.*)|*.*"
        myopenexcel.FilterIndex = 1
        myopenexcel.RestoreDirectory = True
        If True Then
            biaoname = ""
            grsb = ""
            Geshanch = 0

            Dim yn As Boolean = True

            lmbz = ""
            Dim pxh As Integer = 0  '定位学号列
            Dim pxm As Integer = 0
            For j = 1 To Gridxj.Cols - 1
                lmbz = lmbz & Gridxj.Cell(0, j).Text & "  "
            Next j
            grsr = ""
            Dim hnum As Integer = 0
            Dim cnum As Integer = 0
            Dim cnums As Integer = 0

            Try
                beizhu = "请按照以下要求：" & vbCrLf & vbCrLf
                beizhu = beizhu & "导入的Excel中的列名及顺序要与本软件学生信息窗口中的列名严格相同如：" & vbCrLf & lmbz & vbCrLf & vbCrLf
                beizhu = beizhu & "列名中间不能有空格 \ ? ( ) 等字符" & vbCrLf
                beizhu = beizhu & "Excel中的工作表名一定要为 Sheet1" & vbCrLf
                beizhu = beizhu & "Excel中的班级名要有年级，如九1班，同一班级名要一致。" & vbCrLf
                beizhu = beizhu & "姓名，学号，班级 几个列不能空白，其它可空白，可以后完善。" & vbCrLf
                beizhu = beizhu & "Excel中的ID 空白，保存时会自动填充" & vbCrLf
                beizhu = beizhu & "Excel中出生日期 要为日期格式如：2013-8-26" & vbCrLf

                If MsgBox(beizhu, MsgBoxStyle.OkCancel) = MsgBoxResult.Cancel Then
                    Exit Sub
                End If

                ' Taken before the file is read so that cnums is the column count of the loaded
                ' table, not of the sheet.
                Dim ytb As DataTable = sbxj.ds.Tables(tbxj)  '得到原来表的 结构

                If myopenexcel.ShowDialog() = DialogResult.OK Then
                    Dim excelflename As String = myopenexcel.FileName
                    If excelflename = "" Then Exit Sub
                    ' Stops repainting while rows are added. The redraw at the end runs after the
                    ' Try, so the grid repaints even when the import throws.
                    Gridxj.AutoRedraw = False
                    Dim ex2 As DataTable
                    ex2 = ExcelSheetToSql2("Sheet1$", myopenexcel.FileName, dcbz) '表名两边要加 $
                    hnum = ex2.Rows.Count '得到行数
                    cnum = ex2.Columns.Count '得到列数

                    cnums = ytb.Columns.Count  '得到原来表的列数

                    ' pxh and pxm stay 0 if no column has that name, and then column 0 is used for
                    ' them.
                    For y As Integer = 0 To ex2.Columns.Count - 1   '两个表字段可以位置不同，但名字一定要相同，否则出错
                        If ex2.Columns(y).ColumnName = "学号" Then
                            pxh = y
                        End If
                        If ex2.Columns(y).ColumnName = "姓名" Then
                            pxm = y
                        End If
                    Next y

                    Dim uxh As String = ""
                    Dim uxms As String = ""

                    MsgBox("Excel [" & System.IO.Path.GetFileName(excelflename) & "] 中的行数：" & hnum & " 列数：" & cnum)
                    For i As Integer = 0 To hnum - 1

                        yn = True

                        uxh = ex2.Rows(i)(pxh).ToString
                        uxms = ex2.Rows(i)(pxm).ToString

                        ' A numeric student number is converted to Long before its text is taken.
                        ' For example, a Double of 1234567890123456 would print as
                        ' "1.23456789012346E+15", but as a Long it prints every digit.
                        If IsNumeric(ex2.Rows(i)(pxh)) Then
                            Dim kn As Long
                            kn = ex2.Rows(i)(pxh)
                            uxh = kn.ToString
                        End If

                        xhs = xhs + 1

                        If yn = True Then
                            Dim Rowx As DataRow
                            Rowx = sbxj.ds.Tables(tbxj).NewRow
                            ' Copies sheet column j into table column j, so the sheet must list
                            ' columns in the table's order and have at least cnums of them.
                            ' Otherwise the index error ends the loop in the Catch, and rows
                            ' already added stay in the table.
                            For j As Integer = 0 To cnums - 1
                                If j = pxh Then
                                    Rowx.Item(j) = uxh
                                Else
                                    Rowx.Item(j) = ex2.Rows(i)(j)
                                End If
                                drbz = drbz & ex2.Rows(i)(j).ToString
                            Next
                            sbxj.ds.Tables(tbxj).Rows.Add(Rowx)   '增加行

                            ' A row whose cells are all blank is still added, but it is not
                            ' counted as imported.
                            If drbz <> "" Then
                                cgdrs = cgdrs + 1
                            End If
                        Else
                            bcgdrs = bcgdrs + 1
                        End If
                        drbz = ""
                    Next
                End If

            Catch ex As Exception
                MsgBox(ex.Message)
            End Try

            For i = 1 To Gridxj.Cols - 1
                Gridxj.Column(i).Alignment = 10           '左右平均分布
            Next

            Gridxj.AutoRedraw = True
            Gridxj.Refresh()
            grsr = "Excel表中的行数：" & hnum & vbCrLf
            grsr = grsr & "导入的行数：" & cgdrs & vbCrLf
            grsr = grsr & "未导入的行数：" & bcgdrs & vbCrLf & vbCrLf
            grsr = grsr & "如果想保存请点击 窗口下方的 保存 按钮" & vbCrLf
            grsr = grsr & "如果想清除导入到表格且还没有保存的数据，可关闭此窗口，重新打开。" & vbCrLf
            MsgBox(grsr)

        End If
        ' Not reached if the user cancels the instructions or picks an empty file name, because
        ' those paths leave through Exit Sub.
        yndr = True



    End Sub

    ''' <summary>
    ''' Exports the current grid contents under a default template name. Whatever rows are shown go
    ''' into the file.
    ''' </summary>
    Private Sub OutexcelBut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OutexcelBut.Click
        Dim saveFileDialog1 As New SaveFileDialog()
        saveFileDialog1.Filter = "Excel文件(*.xls)|*.xls|所有文件(*.*)|*.*"
        saveFileDialog1.FilterIndex = 1
        saveFileDialog1.RestoreDirectory = True
        saveFileDialog1.FileName = "学生信息excel模板"
        If saveFileDialog1.ShowDialog() = DialogResult.OK Then
            Gridxj.ExportToExcel(saveFileDialog1.FileName, True, False)
        End If
    End Sub
    Public Sub star()

        Dim widthArray() As Integer = {20, 50, 60, 30, 60, 60, 60, 80}
        ' Sorting on LEN(班级) before 班级 keeps shorter class names first within a grade. For
        ' example, 九2班 (length 3) sorts before 九10班 (length 4), where plain text order would put
        ' 九10班 first.
        xjstr = "SELECT " & xsfel & " FROM stutable  order by 年级 asc ,LEN(班级),班级 asc "
        Dim zjlsql As String = "SELECT * FROM stutable"
        Dim drd As SqlDataReader
        Try
            sbxj = New SqlDataProvider.SqlDatabase(myCnn, tbxj)

            ' Reads the table's actual column names so that only the parent columns that exist are
            ' added to the query.
            drd = sbxj.ExecuteReader(zjlsql)
            Dim DbColumnNames As String() = {"父亲名", "父亲电话", "母亲名", "母亲电话"}
            Dim DbColumnList As ArrayList = New ArrayList()

            For Idx As Integer = 0 To drd.FieldCount - 1
                DbColumnList.Add(drd.GetName(Idx))
            Next

            Dim xjzfuc As String = ""
            For Idx As Integer = 0 To DbColumnNames.GetUpperBound(0)
                If DbColumnList.Contains(DbColumnNames(Idx)) Then
                    xjzfuc = xjzfuc & "," & DbColumnNames(Idx)
                End If
            Next
            drd.Close()
            ' If the table has 父亲名 and 母亲电话, xjzfuc is ",父亲名,母亲电话" and the query selects
            ' ID,姓名,学号,性别,年级,班级,父亲名,母亲电话,住址.
            If xjzfuc <> "" Then
                xjstr = "SELECT " & xsfelx & xjzfuc & ",住址 FROM stutable  order by 年级 asc ,LEN(班级),班级 asc "
            End If

            If sbxj.ds.Tables.Count > 0 Then sbxj.ds.Tables.Clear()
            sbxj.sqlstrs = xjstr
            sbxj.ds.Tables.Clear()
            ' getable fills sbxj.ds from sqlstrs, so sqlstrs must be set first. The grid is then
            ' bound to that table by name.
            sbxj.getable()
            Gridxj.SetDataBinding(sbxj.ds, tbxj)
            Labrs.Text = Gridxj.Rows - 1 & " 人"
            Labrs.Text = sbxj.ds.Tables(tbxj).Rows.Count & " 人"
            tb = sbxj.ds.Tables(tbxj).Clone()  '保存原始表结构
            ' Grid column i takes widthArray(i - 1), so only the first eight data columns get a
            ' set width, and any later columns keep their default.
            For i = 1 To Gridxj.Cols - 1
                Gridxj.Column(i).Alignment = 10        '        左右平均分布'        xlCenterAcrossSelection   跨列居中
                If i - 1 <= widthArray.GetUpperBound(0) Then
                    Gridxj.Column(i).Width = widthArray(i - 1)
                End If
            Next i
            Gridxj.AutoRedraw = True
            Gridxj.Refresh()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub stueform_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        star()

    End Sub

    Private Sub Button17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button17.Click
        ' Commits the cell being edited into the table so that upset includes it.
        Gridxj.EndCurrentEdit()
        sbxj.upset()
        ' upset clears the tables only after a successful save; after a failed one the typed rows
        ' stay in the grid, to be mended and saved again.
        If sbxj.ds.Tables.Count > 0 Then Exit Sub
        ' Reloads from the database after a successful save, so the grid shows saved rows in
        ' sorted order.
        star()

        If yndr = True Then
            readnjbj()
        End If
    End Sub

    Private Sub Button18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button18.Click
        Try
            ' The grid's row 0 is the header, so the active grid row minus one is the list index.
            ' An exception from the removal, such as when there is no active cell, is caught and
            ' ignored.
            Gridxj.ListManager.RemoveAt(Gridxj.ActiveCell.Row - 1)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Only shows a reminder; new rows are typed into the grid's last row and kept only after
        ' saving.
        MsgBox("请直接在最后一行录入，录完后一定要保存！")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Me.Close()
    End Sub
End Class
