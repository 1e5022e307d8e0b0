Imports FlexCell
Imports System.Data.SqlClient
Imports xscqxt.SqlDataProvider

Public Class TjForm

    ''' <summary>
    ''' The same name is used to create the result table and to bind the grid to it, so the two must
    ''' stay equal.
    ''' </summary>
    Dim tbtj As String = "tjtable"

    Private Sub TjForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
        ' 班级用户只能统计本班。
        Combj.Items.Clear()
        ' When use.lx equals uslxs(0), only use.bj is offered; any other type gets every entry of
        ' bjarry in order.
        If use.lx = uslxs(0) Then
            Combj.Items.Add(use.bj)
        Else
            For i = 0 To bjarry.Count - 1
                Combj.Items.Add(bjarry(i))
            Next
        End If
        If Combj.Items.Count > 0 Then Combj.SelectedIndex = 0
        Comxq.Items.Clear()
        ' Only the current term nowxnd is offered, so star always queries that term.
        Comxq.Items.Add(nowxnd)
        Comxq.SelectedIndex = 0
        ' 周次：本学期 kqtable 中已有的周，从小到大。
        Comzc.Items.Clear()
        Comzc1.Items.Clear()
        Try
            Dim data As New SqlDatabase(myCnn, "kqtable")
            Dim pars() As SqlParameter = {New SqlParameter("@xq", nowxnd)}
            ' Weeks come from existing attendance rows, so a term with none leaves both week lists
            ' empty and star then queries with 0 to 0.
            Dim ds As DataSet = data.FillDataset("SELECT DISTINCT 周次 FROM kqtable WHERE 学期=@xq AND 周次 IS NOT NULL ORDER BY 周次", CommandType.Text, pars)
            If ds.Tables.Count > 0 Then
                For Each r As DataRow In ds.Tables(0).Rows
                    Comzc.Items.Add(r(0))
                    Comzc1.Items.Add(r(0))
                Next
            End If
        Catch ex As Exception
        End Try
        ' The defaults select the whole range: the lowest week in Comzc and the highest in Comzc1.
        If Comzc.Items.Count > 0 Then
            Comzc.SelectedIndex = 0
            Comzc1.SelectedIndex = Comzc1.Items.Count - 1
        End If
        ' This form's grid and title box replace whatever the shared acgrid and bttext held
        ' before.
        acgrid = Grid1
        bttext = TextBox1
        Dim ss As String = ""
        ' lx and lxfh are parallel arrays, with lx(i) a type's title and lxfh(i) the mark stored
        ' for it; each pair goes on its own label line.
        For i = 0 To lx.Length - 1
            ss = ss & lx(i) & "：" & lxfh(i) & hcf
        Next
        Labfh.Text = "考勤标志" & hcf & ss
    End Sub

    Private Sub star()
        ' Val reads the leading number of the combo text, so an empty box gives 0.
        Dim z1 As Integer = Val(Comzc.Text)
        Dim z2 As Integer = Val(Comzc1.Text)
        ' The swap lets the user pick the range in either order, so 8 and 3 become weeks 3 to 8,
        ' and the title shows the swapped values.
        If z1 > z2 Then
            Dim t As Integer = z1 : z1 = z2 : z2 = t
        End If
        Dim kq As DataTable = Nothing
        Try
            Dim data As New SqlDatabase(myCnn, "kqtable")
            Dim pars() As SqlParameter = {New SqlParameter("@xq", Comxq.Text), New SqlParameter("@bj", Combj.Text), _
                                          New SqlParameter("@z1", z1), New SqlParameter("@z2", z2)}
            Dim ds As DataSet = data.FillDataset("SELECT * FROM kqtable WHERE 学期=@xq AND 班级=@bj AND 周次>=@z1 AND 周次<=@z2 ORDER BY ID", CommandType.Text, pars)
            If ds.Tables.Count > 0 Then kq = ds.Tables(0)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        ' Only a failed query exits here; an empty result still builds and binds an empty table.
        If kq Is Nothing Then Exit Sub
        ' 节次列名是 星期的最后一个字 + jc 中的节次，如 一早、一1 … 五二。
        Dim cols As New ArrayList
        For Each w As String In New String() {"一", "二", "三", "四", "五"}
            For j = 0 To jc.Length - 1
                ' Slots missing from kqtable are skipped, so only existing columns are counted.
                If kq.Columns.Contains(w & jc(j)) Then cols.Add(w & jc(j))
            Next
        Next
        ' 结果表：学号、姓名、每种考勤一列（标题取自 lx）、合计；每个学号一行，按 kqtable 中首次出现的顺序。
        Dim tj As New DataTable(tbtj)
        tj.Columns.Add("学号", GetType(String))
        tj.Columns.Add("姓名", GetType(String))
        For k = 0 To lx.Length - 1
            tj.Columns.Add(lx(k), GetType(Integer))
        Next
        tj.Columns.Add("合计", GetType(Integer))
        ' Each 学号 maps to its result row, so a student's rows from several weeks add up in one
        ' line.
        Dim rows As New Hashtable
        Dim tr As DataRow
        Dim v As String
        For Each r As DataRow In kq.Rows
            Dim xh As String = r("学号").ToString
            ' A Hashtable gives Nothing for an unseen key, which starts a new row with all counts
            ' at zero.
            tr = rows(xh)
            If tr Is Nothing Then
                tr = tj.NewRow
                tr("学号") = xh
                tr("姓名") = r("姓名").ToString
                For k = 0 To lx.Length - 1
                    tr(lx(k)) = 0
                Next
                tr("合计") = 0
                tj.Rows.Add(tr)
                rows(xh) = tr
            End If
            For Each c As String In cols
                ' Each mark is trimmed and compared exactly with the lxfh entries in order; the
                ' first match adds 1 to that type and to 合计, and unmatched marks are ignored. For
                ' example, lxfh(1) in both 一1 and 二2 of one week raises lx(1) and 合计 by 2.
                v = r(c).ToString.Trim
                If v <> "" Then
                    For k = 0 To lx.Length - 1
                        If v = lxfh(k) Then
                            tr(lx(k)) = tr(lx(k)) + 1
                            tr("合计") = tr("合计") + 1
                            Exit For
                        End If
                    Next
                End If
            Next
        Next
        Dim tds As New DataSet
        tds.Tables.Add(tj)
        ' Binding rebuilds the grid's columns on every call, so the column settings below are
        ' applied after each run.
        Grid1.SetDataBinding(tds, tbtj)
        ' Painting is held while the columns change and resumes when AutoRedraw is set back to
        ' True.
        Grid1.AutoRedraw = False
        ' Grid column 0 is the row-number column, so j starts at 1; columns 1 and 2 (学号, 姓名) get
        ' width 70, and the counts and 合计 get 50.
        For j = 1 To Grid1.Cols - 1
            Grid1.Column(j).Alignment = AlignmentEnum.CenterCenter
            If j > 2 Then
                Grid1.Column(j).Width = 50
            Else
                Grid1.Column(j).Width = 70
            End If
        Next
        Grid1.AutoRedraw = True
        Grid1.Refresh()
        TextBox1.Text = Combj.Text & " " & Comxq.Text & " 第" & z1 & "-" & z2 & "周考勤统计表"
        ' The count is the number of distinct 学号 values found in the range, not the size of the
        ' class.
        Labers.Text = "共 " & tj.Rows.Count & " 人"
    End Sub

    Private Sub Butsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsave.Click
        star()
    End Sub

    Private Sub Butcolse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butcolse.Click
        Me.Close()
    End Sub
End Class
