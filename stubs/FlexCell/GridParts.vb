' Stand-in for the FlexCell grid component used by this project: the parts a Grid hands out (Cell,
' Column, Range, Selection), its print settings (ReportTitle, ReportTitles, PageSetup) and its enums.
Public Enum BorderStyleEnum
    None = 0
    FixedSingle = 1
End Enum

Public Enum FixedRowColStyleEnum
    Flat = 0
    UnBound3D = 1
End Enum

' 10 centres the text in its cell; every other value puts it at the left.
Public Enum AlignmentEnum
    CenterCenter = 10
    GridAlignmentCenterCenter = 10
End Enum

' What a report title is laid out across: the printed table, or the page between its margins.
Public Enum AlignToEnum
    Grid = 0
    Margin = 1
End Enum

Public Class Cell
    Private ReadOnly g As Grid
    Public ReadOnly Property Row As Integer
    Public ReadOnly Property Col As Integer

    Friend Sub New(ByVal grid As Grid, ByVal row As Integer, ByVal col As Integer)
        g = grid
        Me.Row = row
        Me.Col = col
    End Sub

    Public Property Text As String
        Get
            Return g.GetText(Row, Col)
        End Get
        Set(ByVal value As String)
            g.SetText(Row, Col, value)
        End Set
    End Property
End Class

Public Class Column
    Private ReadOnly c As DataGridViewColumn

    Friend Sub New(ByVal col As DataGridViewColumn)
        c = col
    End Sub

    ' Pixels.
    Public Property Width As Integer
        Get
            Return c.Width
        End Get
        Set(ByVal value As Integer)
            c.Width = value
        End Set
    End Property

    Public Property Visible As Boolean
        Get
            Return c.Visible
        End Get
        Set(ByVal value As Boolean)
            c.Visible = value
        End Set
    End Property

    ' A locked column takes no typing or pasting; Cell(r, c).Text still writes it.
    Public Property Locked As Boolean
        Get
            Return c.ReadOnly
        End Get
        Set(ByVal value As Boolean)
            c.ReadOnly = value
        End Set
    End Property

    Public Property Alignment As AlignmentEnum
        Get
            Return If(c.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter, AlignmentEnum.CenterCenter, CType(0, AlignmentEnum))
        End Get
        Set(ByVal value As AlignmentEnum)
            c.DefaultCellStyle.Alignment = If(value = AlignmentEnum.CenterCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.MiddleLeft)
        End Set
    End Property
End Class

Public Class Range
    Private ReadOnly g As Grid
    Private ReadOnly r1, c1, r2, c2 As Integer

    Friend Sub New(ByVal grid As Grid, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
        g = grid
        r1 = Math.Max(1, Math.Min(row1, row2)) : r2 = Math.Max(row1, row2)
        c1 = Math.Max(1, Math.Min(col1, col2)) : c2 = Math.Max(col1, col2)
    End Sub

    Public WriteOnly Property BackColor As Color
        Set(ByVal value As Color)
            For r = r1 To r2
                For c = c1 To c2
                    g.View.Rows(r - 1).Cells(c - 1).Style.BackColor = value
                Next
            Next
        End Set
    End Property
End Class

' The rectangle around the selected cells (or the current cell), in grid coordinates.
Public Class Selection
    Private ReadOnly g As Grid
    Public ReadOnly Property FirstRow As Integer
    Public ReadOnly Property LastRow As Integer
    Public ReadOnly Property FirstCol As Integer
    Public ReadOnly Property LastCol As Integer

    Friend Sub New(ByVal grid As Grid)
        g = grid
        Dim cells As New List(Of DataGridViewCell)
        For Each c As DataGridViewCell In g.View.SelectedCells
            cells.Add(c)
        Next
        If cells.Count = 0 AndAlso g.View.CurrentCell IsNot Nothing Then cells.Add(g.View.CurrentCell)
        If cells.Count = 0 Then Return
        FirstRow = Integer.MaxValue : FirstCol = Integer.MaxValue
        For Each c In cells
            FirstRow = Math.Min(FirstRow, c.RowIndex + 1) : LastRow = Math.Max(LastRow, c.RowIndex + 1)
            FirstCol = Math.Min(FirstCol, c.ColumnIndex + 1) : LastCol = Math.Max(LastCol, c.ColumnIndex + 1)
        Next
    End Sub

    ' Puts the selected cells of the visible columns on the clipboard as tab-separated lines.
    Public Sub CopyData()
        If FirstRow = 0 Then Return
        Dim sb As New Text.StringBuilder
        For r = FirstRow To LastRow
            Dim parts As New List(Of String)
            For c = FirstCol To LastCol
                If g.View.Columns(c - 1).Visible Then parts.Add(g.GetText(r, c))
            Next
            sb.Append(String.Join(vbTab, parts)).Append(vbCrLf)
        Next
        Clipboard.SetText(sb.ToString())
    End Sub

    ' Writes tab-separated clipboard text into the visible columns from the selection's top-left
    ' cell on; locked columns keep their values, lines past the last record add new records.
    Public Sub PasteData()
        Dim text = Clipboard.GetText()
        If FirstRow = 0 OrElse text = "" Then Return
        Dim lines = text.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf).TrimEnd(ChrW(10)).Split(ChrW(10))
        For i = 0 To lines.Length - 1
            Dim c = FirstCol
            For Each s In lines(i).Split(ChrW(9))
                While c < g.Cols AndAlso Not g.View.Columns(c - 1).Visible
                    c += 1
                End While
                If c >= g.Cols Then Exit For
                If Not g.View.Columns(c - 1).ReadOnly Then g.SetText(FirstRow + i, c, s)
                c += 1
            Next
        Next
    End Sub
End Class

' One line printed above the table. The text may hold "left|centre|right" parts.
Public Class ReportTitle
    Public Property Text As String
    Public Property Font As Font
    Public Property Alignment As HorizontalAlignment
    Public Property Color As Color
    ' True: printed on every page; False: on the first page only.
    Public Property AllPages As Boolean
    ' Height of the line in pixels (at least the font's height).
    Public Property Height As Integer
    Public Property AlignTo As AlignToEnum

    Public Sub New(ByVal text As String, ByVal font As Font, ByVal alignment As HorizontalAlignment, ByVal color As Color, ByVal allPages As Boolean, ByVal height As Integer)
        Me.Text = text
        Me.Font = font
        Me.Alignment = alignment
        Me.Color = color
        Me.AllPages = allPages
        Me.Height = height
    End Sub
End Class

' The report titles, numbered from 1.
Public Class ReportTitles
    Friend ReadOnly Items As New List(Of ReportTitle)

    Public Sub Clear()
        Items.Clear()
    End Sub

    Public Sub Add(ByVal title As ReportTitle)
        Items.Add(title)
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As ReportTitle
        Get
            Return Items(index - 1)
        End Get
    End Property
End Class

' Page layout for PrintPreview and Print; margins in centimetres.
Public Class PageSetup
    Public Property Landscape As Boolean
    Public Property LeftMargin As Double = 2
    Public Property RightMargin As Double = 2
    Public Property TopMargin As Double = 2.5
    Public Property BottomMargin As Double = 2.5
    ' From the top edge to the report titles, and from the bottom edge to the footer.
    Public Property HeaderMargin As Double = 1.3
    Public Property FooterMargin As Double = 1.3
    ' Prints no colours: black text and lines on white.
    Public Property BlackAndWhite As Boolean
    ' Print the row-number column and the header row.
    Public Property PrintFixedColumn As Boolean = True
    Public Property PrintFixedRow As Boolean = True
    Public Property PrintGridLines As Boolean = True
    ' How many first data rows are printed again at the top of every later page.
    Public Property PrintTitleRows As Integer
    Public Property CenterHorizontally As Boolean
    Public Property DocumentName As String = "Grid"
    ' Footer text; &n is the number of pages and &p this page's number.
    Public Property CenterFooter As String = ""
End Class
