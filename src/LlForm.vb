' Shows an attendance grid for one class and one week of the current term. On load it styles Grid1
' and fills the class list: only use.bj when use.lx equals uslxs(0), otherwise every entry of
' bjarry. It then fills the week list from the distinct 周次 values in kqtable for nowxnd. Butsave
' runs star, which builds the column list from the checked days and jc, then queries and binds the
' result. Cheall sets the check state of every day in Chexq.
Imports FlexCell
Public Class LlForm

    ''' <summary>
    ''' Serves both as the table name given to SqlDatabase and as the DataSet table key that star
    ''' binds to and counts.
    ''' </summary>
    Dim tbxj As String = "kqtable"

    Private Sub LlForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''   基本呈现属性
        With Grid1
            .BorderStyle = BorderStyleEnum.FixedSingle
            .FixedRowColStyle = FixedRowColStyleEnum.Flat
            .DisplayRowNumber = True
            .BackColorFixedSel = Color.FromArgb(110, 180, 230)
            .BackColor1 = Color.FromArgb(231, 235, 247)
            .BackColor2 = Color.FromArgb(239, 243, 255)
            .CellBorderColorFixed = Color.Black
            .GridColor = Color.FromArgb(148, 190, 231)
        End With
        Combj.Items.Clear()
        Try
            If use.lx = uslxs(0) Then
                Combj.Items.Add(use.bj)
            Else
                For i = 0 To bjarry.Count - 1
                    Combj.Items.Add(bjarry(i))
                Next
            End If
            ' SelectedIndex is only set when items exist, since index 0 is invalid on an empty
            ' list.
            If Combj.Items.Count > 0 Then : Combj.SelectedIndex = 0 : End If
            ''2 ）周次
            Dim rsh As SqlClient.SqlDataReader
            Comzc.Items.Clear()
            Dim data As New SqlDataProvider.SqlDatabase(myCnn, "kqtable")
            ' Only weeks that already have rows for the current term are offered.
            rsh = data.ExecuteReader("SELECT DISTINCT 周次 FROM kqtable where 学期='" + nowxnd + "'")
            While rsh.Read
                Comzc.Items.Add(rsh.Item(0))
            End While
            rsh.Close()
            data = Nothing
            If Comzc.Items.Count > 0 Then : Comzc.SelectedIndex = 0 : End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Comxq.Items.Clear()
        Comxq.Items.Add(nowxnd)
        Comxq.SelectedIndex = 0
        ' Publishes this form's grid and title box through the shared acgrid and bttext variables.
        acgrid = Grid1
        bttext = TextBox1
        Dim ss As String = ""
        ' Builds the legend with one line per mark, pairing lx(i) with lxfh(i) and ending each
        ' line with hcf, so lxfh needs at least as many entries as lx.
        For i = 0 To lx.Length - 1
            ss = ss & lx(i) & "：" & lxfh(i) & hcf
        Next
        Labfh.Text = "考勤标志" & hcf & ss
    End Sub
    Private Sub star()
        Dim col As String = ""
        Dim ctitle As String = ""
        Dim wzz As String = Comxq.Text.Substring(Comxq.Text.Length - 1)
        ' With no day checked, col stays empty and the query returns only the six fixed columns.
        For i = 0 To Chexq.CheckedItems.Count - 1
            wzz = Chexq.CheckedItems(i).ToString
            ctitle = ctitle & wzz & " "
            ' The last character of the day name plus each jc entry gives a column name. For
            ' example, "星期一" gives 一早, 一1 … 一7, 一一, 一二, which is ten columns per day.
            wzz = wzz.Substring(wzz.Length - 1)
            For j = jc.GetLowerBound(0) To jc.GetUpperBound(0)
                col = col & "," & wzz & jc(j)
            Next
        Next
        Dim iw As Integer = 0
        Dim lsdata As New SqlDataProvider.SqlDatabase(myCnn, tbxj)
        ' Val turns the week text into a number, so non-numeric text queries week 0. Quotes in the
        ' class name are doubled.
        Dim lssql As String = "select ID,姓名,学号,班级,性别,周次" & col & " from kqtable where 学期='" & nowxnd & "' and 周次=" & CStr(Val(Comzc.Text)) & " and 班级='" & Combj.Text.Replace("'", "''") & "'"
        lsdata.sqlstrs = lssql
        lsdata.ds.Tables.Clear()
        lsdata.getable()
        Grid1.SetDataBinding(lsdata.ds, tbxj)
        Grid1.Column(1).Visible = False
        ' Redraw is paused while widths are set, then restored and refreshed once. Columns 1 to 3
        ' get 60 and later ones 40.
        Grid1.AutoRedraw = False
        For j = 1 To Grid1.Cols - 1
            Grid1.Column(j).Alignment = AlignmentEnum.CenterCenter
            If j > 3 Then
                iw = 40
            Else
                iw = 60
            End If
            Grid1.Column(j).Width = iw
        Next
        Grid1.Column(1).Visible = False
        Grid1.AutoRedraw = True
        Grid1.Refresh()
        TextBox1.Text = Combj.Text & " 第" & Comzc.Text & "周 " & ctitle & "考勤表"
        ' Each returned row is one student, so the row count is the headcount.
        Labers.Text = "共 " & lsdata.ds.Tables(tbxj).Rows.Count & " 人"
    End Sub

    Private Sub Butsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsave.Click
        star()
    End Sub


    Private Sub Cheall_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cheall.CheckedChanged
        Dim checks As CheckState
        If Cheall.Checked Then
            checks = CheckState.Checked
        Else
            checks = CheckState.Unchecked
        End If
        For i = 0 To Chexq.Items.Count - 1
            Chexq.SetItemCheckState(i, checks)
        Next
    End Sub

    Private Sub Butcolse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butcolse.Click
        Me.Close()
    End Sub
End Class
