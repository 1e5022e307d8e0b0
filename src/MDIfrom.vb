''' <summary>
''' Main MDI container window: its menus and toolbar buttons open shared default form instances as
''' MDI children and arrange, close or toggle the child windows and bars. On load it reads the name
''' and end date from a yxdbm object, blocks the menu bar once the current date is past that end
''' date, and fills the status bar with user, school-year term, date, week number and weekday. Copy,
''' paste, print, preview, page setup and Excel export all act on whatever acgrid refers to, so they
''' do something only once a data table has been opened. Toolbar buttons reuse the menu handlers, so
''' each action has a single code path.
''' </summary>
Public Class MDIfrom

    Private myzdate As Date = "2016-5-28"
    ''' <summary>
    ''' Counts blank child windows created since start-up, never decremented, so the first gets "窗口
    ''' 1" and closing windows does not reuse numbers.
    ''' </summary>
    Private m_ChildFormNumber As Integer

    Private Sub ShowNewForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewToolStripMenuItem.Click


        ' Create a new instance of the form to be created.
        Dim ChildForm As New System.Windows.Forms.Form

        ' Make the new form a MDI child of this form.
        ChildForm.MdiParent = Me

        ' Keep track of how many new forms.
        m_ChildFormNumber += 1

        ' Create a new child window name.
        ChildForm.Text = "窗口 " + CStr(m_ChildFormNumber)

        ' Setting MdiParent above requires this form to be an MDI container, otherwise WinForms
        ' throws; Show then places the child inside the parent's client area.
        ChildForm.Show()

    End Sub

    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click

        Dim OpenFileDialog As New OpenFileDialog
        OpenFileDialog.InitialDirectory = My.Computer.FileSystem.SpecialDirectories.MyDocuments
        OpenFileDialog.Filter = "文本文件(*.txt)|*.txt|所有文件(*.*)|*.*"

        ' Passing Me makes this window the dialog's owner, so the dialog stays modal over the
        ' whole MDI frame.
        If (OpenFileDialog.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK) Then

            Dim FileName As String = OpenFileDialog.FileName

        End If

    End Sub

    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click

        Me.Close()

    End Sub

    Private Sub CutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub CopyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
        Try

            ' Exceptions are caught and ignored, so with no grid open the menu item does nothing
            ' and shows nothing.
            acgrid.Selection.CopyData()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub PasteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
        Try

            acgrid.Selection.PasteData()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        ' Visibility follows the item's Checked state as it stands when the handler runs, keeping
        ' the bar and the menu tick in step.
        Me.ToolStrip.Visible = Me.ToolBarToolStripMenuItem.Checked
    End Sub

    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        Me.StatusStrip.Visible = Me.StatusBarToolStripMenuItem.Checked
    End Sub

    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        ' The four layout handlers rearrange only the current MDI children; they have no effect on
        ' non-MDI windows.
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub

    Private Sub TileVerticalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub

    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ' MdiChildren returns an array snapshot, so closing forms inside the loop does not
            ' disturb the enumeration.
            ChildForm.Close()
        Next
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutMenuItem.Click
        ' AboutBox1 is the VB default instance, so repeated clicks show the same window, and a
        ' fresh one is created after the previous one is closed and disposed.
        AboutBox1.MdiParent = Me
        AboutBox1.Show()
    End Sub

    Private Sub HelpToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpToolStripButton.Click
        ' Opens the same KqForm instance as KqMItem, so the help button and that menu item share
        ' one window.
        KqForm.MdiParent = Me
        KqForm.Show()
    End Sub

    Private Sub UseMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UseMenuItem.Click
        UserForm.MdiParent = Me
        UserForm.Show()
    End Sub

    ''' <summary>
    ''' End stops the whole process immediately, so closing this frame exits the program even if
    ''' other top-level windows are still open.
    ''' </summary>
    Private Sub MDIfrom_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        End

    End Sub

    Private Sub MDIfrom_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try

            Dim weeks() As String = {"星期日", "星期一", "星期二", "星期三", "星期四", "星期五", "星期六"}
            szscnm = "示例中学"

            Dim xcc As New yxdbm
            Me.Text = xcc.xcmc + " 学生考勤系统"
            Dim zxdate As Date = xcc.zxsje

            szscnm = xcc.xcmc

            nowdate = getnow()
            ' DayOfWeek counts from Sunday as 0, which is why the weekday array starts with 星期日.
            nowxq = weeks(nowdate.DayOfWeek)
            ' Users whose type equals uslxs(2) skip the expiry block; everyone else loses the
            ' whole menu bar once the current date is past zxdate. And evaluates both sides.
            If (nowdate > zxdate) And use.lx <> uslxs(2) Then
                MsgBox("软件使用期限已到，请您注册！")
                Me.MenuStrip.Enabled = False
            Else

                ' The difference is negative before the end date; Days truncates toward zero, so 3
                ' days 5 hours before the end gives -3, which passes d > -6 and prints "还有:3天".
                ' Warnings therefore appear only when fewer than six whole days remain.
                Dim mf As TimeSpan = nowdate.Subtract(zxdate)
                Dim d As Integer = mf.Days
                If d > -6 Then
                    MsgBox("软件使用期限快到，请您尽快注册！还有:" + CStr(-d) + "天")
                    Me.StatusStrip.Items(1).Text = "软件使用期限快到，请您尽快注册！还有:" + CStr(-d) + "天"
                End If
                ' zcyn is set only on this branch, so it stays unchanged when the menu is locked.
                zcyn = True
            End If
            readnjbj()

            xtsz()
            ' February to July is the second term of the school year that began the previous year;
            ' January still belongs to the first term of that year. For example, March 2016 gives
            ' "2015-2016(2)", January 2016 "2015-2016(1)" and September 2016 "2016-2017(1)".
            If nowdate.Month > 1 And nowdate.Month < 8 Then
                nowxnd = (nowdate.Year - 1).ToString + "-" + nowdate.Year.ToString + "(2)"
            ElseIf nowdate.Month = 1 Then
                nowxnd = (nowdate.Year - 1).ToString + "-" + nowdate.Year.ToString + "(1)"
            Else
                nowxnd = nowdate.Year.ToString + "-" + (nowdate.Year + 1).ToString + "(1)"
            End If


            ' Status items are addressed by index, so the StatusStrip must contain at least five
            ' items in this order.
            StatusStrip.Items(1).Text = " " + use.name + " [" + use.bj + "]" + "     "
            StatusStrip.Items(2).Text = szscnm + " " + "祝您工作愉快！" + "   "
            StatusStrip.Items(3).Text = szscnm + " 学生考勤系统" + "   "

            ' CStr on a Date uses the current culture's short date format, so the text differs
            ' between regional settings.
            StatusStrip.Items(4).Text = nowxnd + " " + CStr(nowdate.Date) + " " + "第" + CStr(mysz.zc) + "周 [" + nowxq + "]" + "  "
            ' The same user-type test that bypasses expiry also decides whether the student, user
            ' and JbMItem menus are shown.
            If use.lx = uslxs(2) Then
                stuinfmenu.Visible = True
                UseMenuItem.Visible = True
                JbMItem.Visible = True
            Else
                stuinfmenu.Visible = False
                UseMenuItem.Visible = False
                JbMItem.Visible = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    Private Sub stuinfmenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles stuinfmenu.Click
        stueform.MdiParent = Me
        stueform.Show()
    End Sub
    Private Sub PwMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PwMItem.Click
        Pwform.MdiParent = Me
        Pwform.Show()
    End Sub

    Private Sub JbMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles JbMItem.Click
        SzForm.MdiParent = Me
        SzForm.Show()
    End Sub

    Private Sub KqMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KqMItem.Click
        KqForm.MdiParent = Me
        KqForm.Show()
    End Sub

    Private Sub KqllMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KqllMItem.Click
        LlForm.MdiParent = Me
        LlForm.Show()
    End Sub

    Private Sub KqtjMItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KqtjMItem.Click
        TjForm.MdiParent = Me
        TjForm.Show()
    End Sub


    Private Sub PrintToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripMenuItem.Click
        Try

            ' biprint runs before each print and preview, and any exception from either call is
            ' ignored.
            biprint()
            acgrid.Print()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PrintPreviewToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripMenuItem.Click
        Try

            biprint()

            acgrid.PrintPreview()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PrintSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintSetupToolStripMenuItem.Click
        Try

            acgrid.ShowPageSetupDialog()
        Catch ex As Exception
            ' Every failure here, whatever its cause, is reported as "open a data table first".
            MsgBox("先打开某一数据表！")
        End Try
    End Sub

    Private Sub SaExcelMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaExcelMenuItem.Click
        Try

            Dim dlg = New SaveFileDialog()
            dlg.Filter = "Excel文件(*.xls)|*.xls|所有文件(*.*)|*.*"
            dlg.FilterIndex = 1
            dlg.RestoreDirectory = True
            ' The suggested file name is the current text of bttext.
            dlg.FileName = bttext.Text

            If dlg.ShowDialog() = DialogResult.OK Then

                ' The save dialog only chooses the path; writing the file is left entirely to
                ' acgrid, and any failure shows the "open a table before exporting" message.
                acgrid.ExportToExcel(dlg.FileName, True, False)

            End If
        Catch ex As Exception
            MsgBox("打开某一数据表后再导出！")
        End Try
    End Sub

    Private Sub PrintToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintToolStripButton.Click
        Try

            ' The menu handler already catches its own exceptions, so this outer Try has nothing
            ' left to catch from it.
            PrintToolStripMenuItem_Click(sender, e)
        Catch ex As Exception

        End Try
    End Sub

    Private Sub PrintPreviewToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintPreviewToolStripButton.Click
        Try

            PrintPreviewToolStripMenuItem_Click(sender, e)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The three toolbar buttons forward to the menu handlers and open the same form instances.
    ''' </summary>
    Private Sub TSButkp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSButkp.Click
        KqMItem_Click(sender, e)
    End Sub

    Private Sub TSButll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSButll.Click
        KqllMItem_Click(sender, e)
    End Sub

    Private Sub TSButtj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSButtj.Click
        KqtjMItem_Click(sender, e)
    End Sub

    Private Sub ZcMeItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZcMeItem.Click

        ZcForm.MdiParent = Me
        ZcForm.Show()

    End Sub

    Private Sub HelMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelMenuItem.Click
        Dim fn As String = Application.StartupPath
        ' StartupPath may or may not end in a separator, so one is appended before the help file
        ' name.
        If fn.Last <> "\" Then
            fn = fn & "\"
        End If
        ' Starting a document path relies on shell execution, which raises Win32Exception when no
        ' viewer can be launched; the fallback rewrites backslashes as slashes and quotes the path
        ' so spaces stay one argument.
        Try
            Process.Start(fn & "kqgl.chm")
        Catch ex As System.ComponentModel.Win32Exception
            ' Mono's shell execute does not hand a document to its viewer; xdg-open does.
            Process.Start("xdg-open", """" & (fn & "kqgl.chm").Replace("\", "/") & """")
        End Try
    End Sub


End Class
