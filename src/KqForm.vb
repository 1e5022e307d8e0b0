' Records attendance marks for one class in a chosen week and term, using a FlexCell grid bound to
' rows of kqtable. On load the form fills the class, week, term and period lists and the mark
' legend. Choosing a term, or pressing Butnew, runs star, which loads and binds the data. Choosing
' a period in Combjc unlocks the matching grid column and stores its index in edcol. Each
' context-menu item writes one symbol from lxfh into the selected rows of that column. The shared
' flag cangcell marks unsaved edits. Butsave clears it and reloads, and closing the form asks for
' confirmation while it is still set.
Imports FlexCell
Imports xscqxt.SqlDataProvider
Imports xscqxt.Module1
Public Class KqForm
    ''' <summary>
    ''' Created anew by each star call and kept so that Butsave can write back the same DataSet with
    ''' upset.
    ''' </summary>
    Private sbkq As SqlDatabase
    ''' <summary>
    ''' Serves as both the DataSet table name filled by getable and the member name passed to
    ''' SetDataBinding, so the two must stay equal.
    ''' </summary>
    Private tbxj As String = "kqtable"
    ''' <summary>
    ''' Grid column currently open for marking. It is 0 before any period is chosen and -1 after a
    ''' choice matches no header, so the mark handlers accept only values of 1 or more.
    ''' </summary>
    Private edcol As Integer = 0
    Private Sub Grid1_CellChange(ByVal Sender As Object, ByVal e As FlexCell.Grid.CellChangeEventArgs) Handles Grid1.CellChange
        ' Any cell edit sets the unsaved flag that KqForm_FormClosing checks.
        cangcell = True
    End Sub
   
    Private Sub Grid1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Grid1.Load

    End Sub

    Private Sub KqForm_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If cangcell Then
            ' Answering Yes clears the flag first, so the Close call here does not raise the same
            ' prompt again. Answering No cancels the close and keeps the edits.
            If MsgBox("考勤未保存，是否关闭? ", vbYesNo, "提示 ") = MsgBoxResult.Yes Then
                cangcell = False
                Me.Close()
            Else
                e.Cancel = True
            End If
        End If
    End Sub

    Private Sub KqForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        With Me.Grid1
            .BorderStyle = FlexCell.BorderStyleEnum.FixedSingle
            .FixedRowColStyle = FlexCell.FixedRowColStyleEnum.UnBound3D
            .DisplayRowNumber = True
            .BackColorFixedSel = Color.FromArgb(110, 180, 230) '设置固定行列选中之后的背景颜色
            .BackColor1 = Color.FromArgb(231, 235, 247)
            .BackColor2 = Color.FromArgb(239, 243, 255)
            .CellBorderColorFixed = Color.Black
            .GridColor = Color.FromArgb(148, 190, 231)
        End With

        ' A user whose type equals the first entry of uslxs sees only their own class. Any other
        ' user gets every class in bjarry.
        If use.lx = uslxs(0) Then
            Me.Combj.Items.Add(use.bj)
        Else
            For i As Integer = 0 To bjarry.Count - 1
                Me.Combj.Items.Add(bjarry.Item(i))
            Next
        End If
        If Me.Combj.Items.Count > 0 Then
            Me.Combj.SelectedIndex = 0
        End If
        Me.Comzc.Items.Clear()
        ' The week and term lists each hold a single entry. Setting SelectedIndex on Comxq raises
        ' its SelectedIndexChanged, which runs star with the class already chosen above.
        Me.Comzc.Items.Add(mysz.zc)
        Me.Comzc.SelectedIndex = 0
        Me.Comxq.Items.Clear()
        Me.Comxq.Items.Add(nowxq)
        Me.Comxq.SelectedIndex = 0

        Me.Combjc.Items.Clear()
        For i As Integer = jc.GetLowerBound(0) To jc.GetUpperBound(0)
            Me.Combjc.Items.Add(jc(i))
        Next

        ' Stores this grid and title box in the shared acgrid and bttext variables, so other code
        ' can reach the active sheet.
        acgrid = Me.Grid1
        bttext = Me.TextBox1

        Dim stk1 As String = ""
        ' Builds the legend one line per mark type, as the name, a colon and its symbol, with each
        ' line ended by hcf.
        For i As Integer = 0 To lx.Length - 1
            stk1 += lx(i) & "：" & lxfh(i) + hcf
        Next
        Me.Labfh.Text = "考勤标志" + hcf + stk1
        For I As Integer = 0 To Me.ContextMenukq.Items.Count - 3
            Me.ContextMenukq.Items(I).Text = lx(I) + "/" + lxfh(I)
        Next
    End Sub

    Private Sub star()
        Dim stzd As String = ""
        ' Period columns in kqtable are named by the last character of the term text followed by a
        ' period name. For example, a term ending in X with periods 1 and 2 gives stzd ",X1,X2".
        Dim wcw As String = Me.Comxq.Text.Substring(Me.Comxq.Text.Length - 1)

        For i As Integer = jc.GetLowerBound(0) To jc.GetUpperBound(0)
            stzd += "," + wcw + jc(i)
        Next
        Dim ikw As Integer = 0
        Try
            sbkq = New SqlDatabase(myCnn, tbxj)
            Dim sterr As String = "select ID,姓名,学号,年级,班级,性别,周次"
            ' Single quotes in text values are doubled to escape them. The week comes from Val,
            ' which gives 0 for text that is not numeric.
            sbkq.sqlstrs = sterr & stzd & " from kqtable where 学期='" & Replace(nowxnd, "'", "''") & "' and 周次=" & Val(Comzc.Text) & " and 班级='" & Replace(Combj.Text, "'", "''") & "'"
            ' Drops the previously loaded table so getable fills a fresh one instead of adding to
            ' old rows.
            sbkq.ds.Tables.Clear()
            sbkq.getable()
            Me.Grid1.AutoRedraw = True
            Me.Grid1.SetDataBinding(sbkq.ds, tbxj)
            Me.Grid1.AutoRedraw = False
            ' Columns 1 to 3 get width 60 and later columns get width 40. Every column starts
            ' locked and is opened only by choosing a period.
            For I As Integer = 1 To Me.Grid1.Cols - 1
                Me.Grid1.Column(I).Alignment = FlexCell.AlignmentEnum.GridAlignmentCenterCenter
                If I > 3 Then
                    ikw = 40
                Else
                    ikw = 60
                End If
                Me.Grid1.Column(I).Width = ikw
                Me.Grid1.Column(I).Locked = True
            Next
            ' Column 1 holds the first selected field, ID, which is hidden but stays bound so
            ' saving can use it.
            Me.Grid1.Column(1).Visible = False
            Me.Grid1.AutoRedraw = True
            Me.Grid1.Refresh()
            Me.TextBox1.Text = Me.Combj.Text & "第" & Me.Comzc.Text & " " & Comxq.Text + "考核表"
            Me.Labers.Text = "共 " & sbkq.ds.Tables(tbxj).Rows.Count & " 人"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Comxq_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Comxq.SelectedIndexChanged
        star()
    End Sub
    
    ''' <summary>
    ''' Writes lxfh(0) into the first selected column for every selected row. It does so only when
    ''' that column is the one opened through Combjc, so marks cannot land in another period.
    ''' </summary>
    Private Sub Mencd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mencd.Click
        Dim r1 As Integer = Me.Grid1.Selection.FirstRow
        Dim r2 As Integer = Me.Grid1.Selection.LastRow
        Dim c As Integer = Me.Grid1.Selection.FirstCol
        If Me.edcol < 1 Then
            MsgBox("请在窗口左侧先选择要考勤的节次")
        ElseIf Me.edcol <> c Then
            MsgBox("你现在考勤的节次与左侧选择的节次不一致！")
        Else
            ' Redraw is switched off while the loop writes cells and switched back on with one
            ' refresh.
            Me.Grid1.AutoRedraw = False
            For r As Integer = r1 To r2
                Me.Grid1.Cell(r, c).Text = lxfh(0)
            Next
            Me.Grid1.AutoRedraw = True
            Me.Grid1.Refresh()
        End If

    End Sub

    Private Sub Butsave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butsave.Click
        ' Commits a cell still in edit mode so its value is in the DataSet before upset runs.
        Me.Grid1.EndCurrentEdit()
        Try
            sbkq.upset()
            ' upset clears the tables only after a successful save. After a failed one the marks
            ' stay in the grid and cangcell stays set.
            If sbkq.ds.Tables.Count > 0 Then Return
            cangcell = False
            ' Reloads after a save so the grid shows the stored data.
            star()
        Catch ex As Exception
            MsgBox(ex.Message)
            Return
        End Try

    End Sub

    ''' <summary>
    ''' Same as Mencd_Click but writes lxfh(4).
    ''' </summary>
    Private Sub Mengk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mengk.Click
        Dim r1 As Integer = Me.Grid1.Selection.FirstRow
        Dim r2 As Integer = Me.Grid1.Selection.LastRow
        Dim c As Integer = Me.Grid1.Selection.FirstCol
        If Me.edcol < 1 Then
            MsgBox("请在窗口左侧先选择要考勤的节次")
        ElseIf Me.edcol <> c Then
            MsgBox("你现在考勤的节次与左侧选择的节次不一致！")
        Else
            Me.Grid1.AutoRedraw = False
            For r As Integer = r1 To r2
                Me.Grid1.Cell(r, c).Text = lxfh(4)
            Next
            Me.Grid1.AutoRedraw = True
            Me.Grid1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Same as Mencd_Click but writes lxfh(2).
    ''' </summary>
    Private Sub Menbj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menbj.Click
        Dim r1 As Integer = Me.Grid1.Selection.FirstRow
        Dim r2 As Integer = Me.Grid1.Selection.LastRow
        Dim c As Integer = Me.Grid1.Selection.FirstCol
        If Me.edcol < 1 Then
            MsgBox("请在窗口左侧先选择要考勤的节次")
        ElseIf Me.edcol <> c Then
            MsgBox("你现在考勤的节次与左侧选择的节次不一致！")
        Else
            Me.Grid1.AutoRedraw = False
            For r As Integer = r1 To r2
                Me.Grid1.Cell(r, c).Text = lxfh(2)
            Next
            Me.Grid1.AutoRedraw = True
            Me.Grid1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Same as Mencd_Click but writes lxfh(3).
    ''' </summary>
    Private Sub Mensj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Mensj.Click
        Dim r1 As Integer = Me.Grid1.Selection.FirstRow
        Dim r2 As Integer = Me.Grid1.Selection.LastRow
        Dim c As Integer = Me.Grid1.Selection.FirstCol
        If Me.edcol < 1 Then
            MsgBox("请在窗口左侧先选择要考勤的节次")
        ElseIf Me.edcol <> c Then
            MsgBox("你现在考勤的节次与左侧选择的节次不一致！")
        Else
            Me.Grid1.AutoRedraw = False
            For r As Integer = r1 To r2
                Me.Grid1.Cell(r, c).Text = lxfh(3)
            Next
            Me.Grid1.AutoRedraw = True
            Me.Grid1.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Same as Mencd_Click but writes lxfh(1).
    ''' </summary>
    Private Sub Menzt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Menzt.Click
        Dim r1 As Integer = Me.Grid1.Selection.FirstRow
        Dim r2 As Integer = Me.Grid1.Selection.LastRow
        Dim c As Integer = Me.Grid1.Selection.FirstCol
        If Me.edcol < 1 Then
            MsgBox("请在窗口左侧先选择要考勤的节次")
        ElseIf Me.edcol <> c Then
            MsgBox("你现在考勤的节次与左侧选择的节次不一致！")
        Else
            Me.Grid1.AutoRedraw = False
            For r As Integer = r1 To r2
                Me.Grid1.Cell(r, c).Text = lxfh(1)
            Next
            Me.Grid1.AutoRedraw = True
            Me.Grid1.Refresh()
        End If
    End Sub

    Private Sub Combjc_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Combjc.SelectedIndexChanged
        ' A column matches when its header's last character equals the selected period text, so
        ' only single-character period names can match. On a match, edcol becomes that column and
        ' the loop stops. If nothing matches, edcol ends as -1. A column opened before is locked again
        ' and loses its highlight first.
        Dim cl As String = ""
        For i As Integer = 1 To Me.Grid1.Cols - 1
            Me.Grid1.Column(i).Locked = True
        Next
        ' Clears the background of all data cells, so at most one column is highlighted
        ' afterwards.
        Me.Grid1.Range(1, 1, Me.Grid1.Rows - 1, Me.Grid1.Cols - 1).BackColor = Color.Empty
        For i As Integer = 1 To Me.Grid1.Cols - 1
            cl = Me.Grid1.Cell(0, i).Text
            cl = cl.Substring(cl.Length - 1)
            If cl = Me.Combjc.Text Then
                Me.Grid1.Column(i).Locked = False
                Me.edcol = i
                Me.Grid1.Range(1, i, Me.Grid1.Rows - 1, i).BackColor = Drawing.Color.Beige
                Exit For
            Else
                Me.Grid1.Column(i).Locked = True
                Me.edcol = -1
            End If
        Next
        ' Hides the ID column again after the column states are reset.
        Me.Grid1.Column(1).Visible = False
    End Sub

    Private Sub Butnew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butnew.Click
        star()

    End Sub

    Private Sub KqForm_QueryContinueDrag(ByVal sender As Object, ByVal e As System.Windows.Forms.QueryContinueDragEventArgs) Handles Me.QueryContinueDrag

    End Sub

    Private Sub Butcolse_Click(sender As System.Object, e As System.EventArgs) Handles Butcolse.Click
        Me.Close()
    End Sub

    Private Sub xsxxMIt_Click(ByVal sender As Object, ByVal e As EventArgs) Handles xsxxMIt.Click
        ' Row 0 is the header row, so a value below 1 means no student row is active.
        If Grid1.ActiveCell.Row < 1 Then
            MsgBox("选择要查询学生的行，再查询")
            Return
        End If
        ' Columns 3 and 5 hold 学号 and 班级, following the select order in star. They are passed
        ' through the shared xxxh and xxbj variables before the lookup form opens modally.
        xxxh = Grid1.Cell(Grid1.ActiveCell.Row, 3).Text
        xxbj = Grid1.Cell(Grid1.ActiveCell.Row, 5).Text
        CxsxxForm.ShowDialog()
    End Sub

End Class
