' Stand-in for the FlexCell grid component used by this project: the Grid control, a UserControl
' around a WinForms DataGridView. Row 0 is the header row and column 0 the row-number column; data
' start at (1, 1), and grid column i shows column i-1 of the bound table. The DataGridView is not
' bound (Mono's bound and unbound new-record rows add or drop records): its rows mirror the table's
' DataView, edits are written to the DataRows, and a blank last row of its own takes a new record.
Public Class Grid
    Inherits UserControl

    Public Class CellChangeEventArgs
        Inherits EventArgs
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Col As Integer
        Public Sub New(ByVal row As Integer, ByVal col As Integer)
            Me.Row = row
            Me.Col = col
        End Sub
    End Class

    ' Raised when a cell's value changes, by the user or through Cell(r, c).Text.
    Public Event CellChange(ByVal Sender As Object, ByVal e As CellChangeEventArgs)

    ' The DataGridView, whose painting is held while AutoRedraw is False. It notes the rows and
    ' columns of the selected cells before painting, for their header cells.
    Friend Class GridView
        Inherits DataGridView
        Public Hold As Boolean
        Public ReadOnly SelRows As New HashSet(Of Integer), SelCols As New HashSet(Of Integer)
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            If Hold Then Return
            SelRows.Clear()
            SelCols.Clear()
            For Each c As DataGridViewCell In SelectedCells
                SelRows.Add(c.RowIndex)
                SelCols.Add(c.ColumnIndex)
            Next
            MyBase.OnPaint(e)
        End Sub

        ' A click gives the grid the keyboard, whatever had it before (Mono leaves it with the control that
        ' had it after a message box). The right button shows the grid's menu and begins no edit.
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            If Not ContainsFocus Then Focus()
            If e.Button <> MouseButtons.Right Then MyBase.OnMouseDown(e)
        End Sub
    End Class

    Friend WithEvents View As New GridView
    Friend WithEvents Data As DataView
    Private Manager As CurrencyManager
    Private syncing As Boolean
    Private mFixedStyle As FixedRowColStyleEnum = FixedRowColStyleEnum.Flat
    Private mRowNumbers As Boolean
    Private mFixedSel As Color = SystemColors.ControlDark
    Private mFixedBorder As Color = SystemColors.ControlDark
    Private mExtendLastCol, mAllowUserSort As Boolean

    Public ReadOnly Property ReportTitles As New ReportTitles
    Public ReadOnly Property PageSetup As New PageSetup
    ' Drawn over the check box of Boolean cells, when set.
    Public Property CheckedImage As Image
    Public Property UncheckedImage As Image

    Public Sub New()
        View.Dock = DockStyle.Fill
        View.EnableHeadersVisualStyles = False
        View.RowHeadersWidth = 40
        View.BorderStyle = System.Windows.Forms.BorderStyle.None
        View.AllowUserToAddRows = False
        View.BackgroundColor = SystemColors.Window
        Controls.Add(View)
    End Sub

    Public Shadows Property DefaultFont As Font
        Get
            Return If(View.DefaultCellStyle.Font, View.Font)
        End Get
        Set(ByVal value As Font)
            View.DefaultCellStyle.Font = value
            View.ColumnHeadersDefaultCellStyle.Font = value
            View.RowHeadersDefaultCellStyle.Font = value
        End Set
    End Property

    ' Shown in text cells that hold no value.
    Public Property NullText As String
        Get
            Return CStr(View.DefaultCellStyle.NullValue)
        End Get
        Set(ByVal value As String)
            View.DefaultCellStyle.NullValue = value
        End Set
    End Property

    Public Property GridColor As Color
        Get
            Return View.GridColor
        End Get
        Set(ByVal value As Color)
            View.GridColor = value
        End Set
    End Property

    Public Shadows Property BorderStyle As BorderStyleEnum
        Get
            Return If(View.BorderStyle = System.Windows.Forms.BorderStyle.None, BorderStyleEnum.None, BorderStyleEnum.FixedSingle)
        End Get
        Set(ByVal value As BorderStyleEnum)
            View.BorderStyle = If(value = BorderStyleEnum.FixedSingle, System.Windows.Forms.BorderStyle.FixedSingle, System.Windows.Forms.BorderStyle.None)
        End Set
    End Property

    ' How the header row and the row-number column are drawn: raised (UnBound3D) or flat.
    Public Property FixedRowColStyle As FixedRowColStyleEnum
        Get
            Return mFixedStyle
        End Get
        Set(ByVal value As FixedRowColStyleEnum)
            mFixedStyle = value
            View.Invalidate()
        End Set
    End Property

    Public Property DisplayRowNumber As Boolean
        Get
            Return mRowNumbers
        End Get
        Set(ByVal value As Boolean)
            mRowNumbers = value
            View.Invalidate()
        End Set
    End Property

    ' Back colour of the header cells of the selected rows and columns.
    Public Property BackColorFixedSel As Color
        Get
            Return mFixedSel
        End Get
        Set(ByVal value As Color)
            mFixedSel = value
            View.Invalidate()
        End Set
    End Property

    ' Colour of the lines between header cells.
    Public Property CellBorderColorFixed As Color
        Get
            Return mFixedBorder
        End Get
        Set(ByVal value As Color)
            mFixedBorder = value
            View.Invalidate()
        End Set
    End Property

    ' Back colours of odd and even data rows.
    Public Property BackColor1 As Color
        Get
            Return View.RowsDefaultCellStyle.BackColor
        End Get
        Set(ByVal value As Color)
            View.RowsDefaultCellStyle.BackColor = value
        End Set
    End Property

    Public Property BackColor2 As Color
        Get
            Return View.AlternatingRowsDefaultCellStyle.BackColor
        End Get
        Set(ByVal value As Color)
            View.AlternatingRowsDefaultCellStyle.BackColor = value
        End Set
    End Property

    ' The last visible column fills the rest of the grid's width.
    Public Property ExtendLastCol As Boolean
        Get
            Return mExtendLastCol
        End Get
        Set(ByVal value As Boolean)
            mExtendLastCol = value
            ApplyColumns()
        End Set
    End Property

    ' A click on a column header sorts by that column.
    Public Property AllowUserSort As Boolean
        Get
            Return mAllowUserSort
        End Get
        Set(ByVal value As Boolean)
            mAllowUserSort = value
            ApplyColumns()
        End Set
    End Property

    ' False holds painting until it is True again.
    Public Property AutoRedraw As Boolean
        Get
            Return Not View.Hold
        End Get
        Set(ByVal value As Boolean)
            View.Hold = Not value
            If value Then View.Invalidate()
        End Set
    End Property

    ' Header row and the row for a new record count as rows; the row-number column as a column.
    Public ReadOnly Property Rows As Integer
        Get
            Return View.Rows.Count + 1
        End Get
    End Property

    Public ReadOnly Property Cols As Integer
        Get
            Return View.Columns.Count + 1
        End Get
    End Property

    Public Function Cell(ByVal row As Integer, ByVal col As Integer) As Cell
        Return New Cell(Me, row, col)
    End Function

    Public Function Column(ByVal col As Integer) As Column
        Return New Column(View.Columns(col - 1))
    End Function

    Public Function Range(ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer) As Range
        Return New Range(Me, row1, col1, row2, col2)
    End Function

    Public ReadOnly Property ActiveCell As Cell
        Get
            Dim c = View.CurrentCell
            If c Is Nothing Then Return New Cell(Me, 0, 0)
            Return New Cell(Me, c.RowIndex + 1, c.ColumnIndex + 1)
        End Get
    End Property

    Public ReadOnly Property Selection As Selection
        Get
            Return New Selection(Me)
        End Get
    End Property

    ' The binding's CurrencyManager: its list is the DataView the grid shows, row r at r - 1.
    Public ReadOnly Property ListManager As CurrencyManager
        Get
            Return Manager
        End Get
    End Property

    Public Sub SetDataBinding(ByVal dataSource As Object, ByVal dataMember As String)
        Dim context As New BindingContext
        Manager = CType(context(dataSource, dataMember), CurrencyManager)
        Data = CType(Manager.List, DataView)
        syncing = True
        View.Rows.Clear()
        View.Columns.Clear()
        For Each dc As DataColumn In Data.Table.Columns
            Dim col As DataGridViewColumn = If(dc.DataType Is GetType(Boolean), New DataGridViewCheckBoxColumn(), New DataGridViewTextBoxColumn())
            col.Name = dc.ColumnName
            col.HeaderText = dc.ColumnName
            col.ValueType = If(dc.DataType Is GetType(Boolean), dc.DataType, GetType(String))
            View.Columns.Add(col)
        Next
        syncing = False
        ApplyColumns()
        Reload()
    End Sub

    ' Commits the cell being edited to the bound table.
    Public Sub EndCurrentEdit()
        View.EndEdit()
    End Sub

    Private Sub ApplyColumns()
        Dim last As DataGridViewColumn = Nothing
        For Each col As DataGridViewColumn In View.Columns
            col.SortMode = If(mAllowUserSort, DataGridViewColumnSortMode.Programmatic, DataGridViewColumnSortMode.NotSortable)
            col.AutoSizeMode = DataGridViewAutoSizeColumnMode.NotSet
            If col.Visible Then last = col
        Next
        If mExtendLastCol AndAlso last IsNot Nothing Then last.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
    End Sub

    Private Function RowValues(ByVal drv As DataRowView) As Object()
        Dim v(View.Columns.Count - 1) As Object
        For i = 0 To v.Length - 1
            v(i) = drv(View.Columns(i).Name)
        Next
        Return v
    End Function

    ' Fills the rows from the DataView.
    Private Sub Reload()
        If Data Is Nothing Then Return
        syncing = True
        View.Rows.Clear()
        For Each drv As DataRowView In Data
            View.Rows.Add(RowValues(drv))
        Next
        View.Rows.Add()
        syncing = False
    End Sub

    ' Keeps the rows in step with changes made to the table.
    Private Sub Data_ListChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ListChangedEventArgs) Handles Data.ListChanged
        If syncing Then Return
        syncing = True
        Select Case e.ListChangedType
            Case System.ComponentModel.ListChangedType.ItemAdded
                View.Rows.Insert(e.NewIndex, RowValues(Data(e.NewIndex)))
            Case System.ComponentModel.ListChangedType.ItemDeleted
                View.Rows.RemoveAt(e.NewIndex)
            Case System.ComponentModel.ListChangedType.ItemChanged
                Dim v = RowValues(Data(e.NewIndex))
                For i = 0 To v.Length - 1
                    View.Rows(e.NewIndex).Cells(i).Value = v(i)
                Next
            Case Else
                syncing = False
                Reload()
        End Select
        syncing = False
    End Sub

    Friend Function GetText(ByVal r As Integer, ByVal c As Integer) As String
        If r = 0 Then Return If(c = 0, "", View.Columns(c - 1).HeaderText)
        If c = 0 Then Return CStr(r)
        If Data Is Nothing OrElse r > Data.Count Then Return ""
        Dim v = Data(r - 1)(View.Columns(c - 1).Name)
        Return If(IsDBNull(v), "", Convert.ToString(v))
    End Function

    ' Writes the bound row; the row for a new record adds a row to the table.
    Friend Sub SetText(ByVal r As Integer, ByVal c As Integer, ByVal text As String)
        If c = 0 Then Return
        If r = 0 Then
            View.Columns(c - 1).HeaderText = text
            Return
        End If
        View.EndEdit() ' an edit ended later would write its old text over this value
        Store(r, View.Columns(c - 1).Name, If(text = "", DBNull.Value, CObj(text)))
        RaiseEvent CellChange(Me, New CellChangeEventArgs(r, c))
    End Sub

    ' Writes a value to data row r; past the last one it makes a new record.
    Private Sub Store(ByVal r As Integer, ByVal name As String, ByVal v As Object)
        If r <= Data.Count Then
            Data(r - 1).Row(name) = v
        Else
            Dim nr = Data.Table.NewRow()
            nr(name) = v
            Data.Table.Rows.Add(nr)
        End If
    End Sub

    ' A typed value goes to its DataRow; typed into the last row, it makes a new record.
    Private Sub View_CellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles View.CellValueChanged
        If syncing OrElse Data Is Nothing OrElse e.RowIndex < 0 OrElse e.ColumnIndex < 0 Then Return
        Dim v = View.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
        If v Is Nothing OrElse "".Equals(v) Then v = DBNull.Value
        Dim name = View.Columns(e.ColumnIndex).Name
        syncing = True
        Try
            If e.RowIndex < Data.Count Then
                Store(e.RowIndex + 1, name, v)
            ElseIf Not IsDBNull(v) Then
                Store(e.RowIndex + 1, name, v)
                View.Rows.Add()
                If Data.Sort <> "" Then View.BeginInvoke(New MethodInvoker(AddressOf Reload))
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            View.BeginInvoke(New MethodInvoker(AddressOf Reload))
        Finally
            syncing = False
        End Try
        RaiseEvent CellChange(Me, New CellChangeEventArgs(e.RowIndex + 1, e.ColumnIndex + 1))
    End Sub

    ' With AllowUserSort, a click on a column header sorts the DataView by that column.
    Private Sub View_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As DataGridViewCellMouseEventArgs) Handles View.ColumnHeaderMouseClick
        If Not mAllowUserSort OrElse Data Is Nothing Then Return
        Dim col = View.Columns(e.ColumnIndex)
        Dim asc = col.HeaderCell.SortGlyphDirection <> SortOrder.Ascending
        For Each c As DataGridViewColumn In View.Columns
            c.HeaderCell.SortGlyphDirection = SortOrder.None
        Next
        col.HeaderCell.SortGlyphDirection = If(asc, SortOrder.Ascending, SortOrder.Descending)
        Data.Sort = "[" & col.Name & "]" & If(asc, "", " DESC")
    End Sub

    ' A click in a check box commits at once.
    Private Sub View_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As EventArgs) Handles View.CurrentCellDirtyStateChanged
        If View.IsCurrentCellDirty AndAlso TypeOf View.CurrentCell Is DataGridViewCheckBoxCell Then View.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub View_SelectionChanged(ByVal sender As Object, ByVal e As EventArgs) Handles View.SelectionChanged
        View.Invalidate()
    End Sub

    ' Draws the header cells (style, selection colour, row numbers) and the check box images.
    Private Sub View_CellPainting(ByVal sender As Object, ByVal e As DataGridViewCellPaintingEventArgs) Handles View.CellPainting
        Dim r = e.CellBounds
        If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
            If Not TypeOf View.Columns(e.ColumnIndex) Is DataGridViewCheckBoxColumn Then Return
            Dim img = If(True.Equals(e.Value), CheckedImage, UncheckedImage)
            If img Is Nothing Then Return
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
            e.Graphics.DrawImage(img, r.X + (r.Width - img.Width) \ 2, r.Y + (r.Height - img.Height) \ 2, img.Width, img.Height)
            e.Handled = True
            Return
        End If
        Dim sel = (e.RowIndex < 0 AndAlso View.SelCols.Contains(e.ColumnIndex)) OrElse (e.ColumnIndex < 0 AndAlso View.SelRows.Contains(e.RowIndex))
        Using b As New SolidBrush(If(sel, mFixedSel, SystemColors.Control))
            e.Graphics.FillRectangle(b, r)
        End Using
        If mFixedStyle = FixedRowColStyleEnum.UnBound3D Then ControlPaint.DrawBorder3D(e.Graphics, r, Border3DStyle.RaisedInner)
        Using p As New Pen(mFixedBorder)
            e.Graphics.DrawLine(p, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
            e.Graphics.DrawLine(p, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1)
        End Using
        Dim text = ""
        If e.RowIndex < 0 AndAlso e.ColumnIndex >= 0 Then
            Dim col = View.Columns(e.ColumnIndex)
            text = col.HeaderText
            If col.HeaderCell.SortGlyphDirection = SortOrder.Ascending Then text &= " ▲"
            If col.HeaderCell.SortGlyphDirection = SortOrder.Descending Then text &= " ▼"
        ElseIf e.RowIndex >= 0 AndAlso mRowNumbers AndAlso e.RowIndex < DataRows() Then
            text = CStr(e.RowIndex + 1)
        End If
        Using b As New SolidBrush(ForeColor), sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
            e.Graphics.DrawString(text, If(e.CellStyle.Font, View.Font), b, r, sf)
        End Using
        e.Handled = True
    End Sub
End Class
