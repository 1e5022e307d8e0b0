' Shows the user table in a bound grid, lets it be edited and can create accounts in bulk. The
' three radio buttons pick a filter on the 审核 field, and each change reruns opuse. opuse rebuilds
' the SqlDatabase wrapper, loads its DataSet and binds the grid to it. Generating, deleting and
' grid edits only change that in-memory DataSet, and Save hands it to upset. sbuseman is first
' created by the opuse call that Load sets off, so the buttons depend on Load having run.
Imports System.Security.Cryptography
Imports System.Data.SqlTypes
Public Class UserForm
    Dim sbuseman As SqlDataProvider.SqlDatabase
    Dim tbuse As String = "usestr"
    ''' <summary>
    ''' Builds the select from whichever radio button is checked, and the query text stays empty if
    ''' none is. A new wrapper is made on every call, so unsaved edits in the previous DataSet are
    ''' dropped.
    ''' </summary>
    Private Sub opuse()
        Dim sqlstrs As String = ""
        If WshRaBut.Checked = True Then
            sqlstrs = "select ID,用户名,姓名,密码,审核,单位,类型,备注 from usestr  where 审核='False'"
        ElseIf YshRaBut.Checked = True Then
            sqlstrs = "select ID,用户名,姓名,密码,审核,单位,类型,备注 from usestr  where 审核='True'"
        ElseIf QbRaBut.Checked = True Then
            sqlstrs = "select ID,用户名,姓名,密码,审核,单位,类型,备注 from usestr"
        End If

        sbuseman = New SqlDataProvider.SqlDatabase(myCnn, tbuse)
        sbuseman.sqlstrs = sqlstrs
        sbuseman.getable()
        Griduse.SetDataBinding(sbuseman.ds, tbuse)

        ' Column 0 holds row numbers, so grid columns sit one to the right of the select list:
        ' column 1 is ID and column 4 the password, and both are hidden here.
        With Griduse
            .AllowUserSort = True
            .Column(1).Visible = False
            .Column(4).Visible = False
            .Column(2).Alignment = FlexCell.AlignmentEnum.CenterCenter
            .Column(3).Alignment = FlexCell.AlignmentEnum.CenterCenter
            .Column(4).Alignment = FlexCell.AlignmentEnum.CenterCenter
            .Column(5).Alignment = FlexCell.AlignmentEnum.CenterCenter
            .Column(6).Alignment = FlexCell.AlignmentEnum.CenterCenter
            .Column(1).Width = 30
            .Column(2).Width = 80
            .Column(3).Width = 60
            .Column(4).Width = 40
            .Column(5).Width = 100
            .Column(6).Width = 100
            Dim i As Integer
            For i = 1 To .Rows - 1
                If .Cell(i, 5).Text = "管理员" Then
                End If
            Next
        End With
    End Sub
    Private Sub UserForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        With Griduse
            .ExtendLastCol = True
            .BorderStyle = 1
            .FixedRowColStyle = 0
            .DisplayRowNumber = True
            .BackColorFixedSel = Color.FromArgb(110, 180, 230)
            .BackColor1 = Color.FromArgb(231, 235, 247)
            .BackColor2 = Color.FromArgb(239, 243, 255)
            .CellBorderColorFixed = Color.Black
            .GridColor = Color.FromArgb(148, 190, 231)
        End With

        ' Setting this raises WshRaBut_CheckedChanged, which makes the first opuse call and so
        ' creates sbuseman.
        WshRaBut.Checked = True
        CheBoxbj.Items.Clear()
        For Each a In bjarry
            CheBoxbj.Items.Add(a.ToString)
        Next

        ' Hands the grid and the text box to shared variables for use outside this form.
        acgrid = Griduse
        bttext = TextBox1

    End Sub

    ''' <summary>
    ''' Switching buttons raises CheckedChanged on both the old and the new button, so opuse can run
    ''' twice. Each run reads whichever button is checked at that moment.
    ''' </summary>
    Private Sub YshRaBut_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles YshRaBut.CheckedChanged
        opuse()
    End Sub

    Private Sub WshRaBut_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles WshRaBut.CheckedChanged
        opuse()
    End Sub

    Private Sub QbRaBut_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles QbRaBut.CheckedChanged
        opuse()
    End Sub

    Private Sub ChecAll_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ChecAll.CheckedChanged
        Dim checks As CheckState
        If ChecAll.Checked Then
            checks = Windows.Forms.CheckState.Checked
        Else
            checks = Windows.Forms.CheckState.Unchecked
        End If
        ' Applies the same state to every class item. For example, three listed classes all become
        ' checked.
        For i = 0 To CheBoxbj.Items.Count - 1 Step 1
            CheBoxbj.SetItemCheckState(i, checks)
        Next
    End Sub

    Private Sub Butsc_Click(sender As System.Object, e As System.EventArgs) Handles Butsc.Click
        ' Adds one account per checked class. With two checked, the usernames are class1 and
        ' class2 and the names are 教师1 and 教师2. Row indexes follow the select list, so ID at index
        ' 0 is not set. The password is whatever admpete returns for the default, and 审核 is True.
        For i = 0 To CheBoxbj.CheckedItems.Count - 1 Step 1
            Dim newRow As DataRow = sbuseman.ds.Tables(tbuse).NewRow
            newRow(1) = "class" & i + 1
            newRow(2) = "教师" & i + 1
            newRow(3) = admpete("123456")
            newRow(4) = "True"
            newRow(5) = CheBoxbj.CheckedItems(i).ToString
            newRow(6) = "班级"
            sbuseman.ds.Tables(tbuse).Rows.Add(newRow)
        Next

        ' Adds these ten accounts on every click, whatever is checked.
        For i = 1 To 10 Step 1
            Dim newRow As DataRow = sbuseman.ds.Tables(tbuse).NewRow
            ' Gives xlingd1 through xlingd10, matching 校领导1 to 校领导10.
            newRow(1) = "xlingd" & i
            newRow(2) = "校领导" & i
            newRow(3) = admpete("123456")
            newRow(4) = "True"
            newRow(5) = "处室" & i
            newRow(6) = "校领导"
            sbuseman.ds.Tables(tbuse).Rows.Add(newRow)
        Next
        ' The new rows exist only in the DataSet until Save is clicked.
        Griduse.AutoRedraw = True
        Griduse.Refresh()
        Dim tms As String = "自动生成用户完成" & vbCrLf & vbCrLf
        tms = tms & "密码全部设置为 123456 用户登录可自己修改。" & vbCrLf & vbCrLf
        tms = tms & "需点保存按钮保存，如放弃，关闭窗口即可。" & vbCrLf & vbCrLf
        MsgBox(tms)
    End Sub

    Private Sub Butdel_Click(sender As System.Object, e As System.EventArgs) Handles Butdel.Click
        Dim delsbj As String = Griduse.Cell(Griduse.ActiveCell.Row, 2).Text
        Dim a As Boolean
        ' a is True when the user answers No, which ends the click with nothing removed.
        a = MsgBox("你想删除  " & delsbj & "  吗？", MsgBoxStyle.YesNo) = MsgBoxResult.No
        If a = True Then
            Exit Sub
        End If

        ' Refuses to delete the row whose username equals use.name, and also the two built-in
        ' admin names.
        If delsbj = use.name Then
            MsgBox("你不能删除自己！")
            Exit Sub
        ElseIf delsbj = "adminstr" Then
            MsgBox("系统管理员不能删除！")
            Exit Sub
        ElseIf delsbj = "admin" Then
            MsgBox("系统管理员不能删除！")
            Exit Sub
        End If
        ' Grid row 1 is the first data row because row 0 is the header, so the list index is one
        ' less.
        Griduse.ListManager.RemoveAt(Griduse.ActiveCell.Row - 1)
    End Sub

    Private Sub Butsave_Click(sender As System.Object, e As System.EventArgs) Handles Butsave.Click
        ' Commits any cell still being edited into the DataSet before upset writes it.
        Griduse.EndCurrentEdit()
        sbuseman.upset()
        ' After a failed save (the tables are not cleared) the edits stay in the grid.
        If sbuseman.ds.Tables.Count > 0 Then Exit Sub
        opuse()
    End Sub

    Private Sub Butexit_Click(sender As System.Object, e As System.EventArgs) Handles Butexit.Click
        Me.Close()
    End Sub
End Class
