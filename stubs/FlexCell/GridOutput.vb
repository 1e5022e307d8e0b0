' Stand-in for the FlexCell grid component used by this project: the Grid's printing (report titles
' and visible cells laid out by PageSetup over as many pages as they take), its page setup dialog,
' and its export to an Excel 97-2003 workbook (NPOI).
Partial Public Class Grid
    ' Layout of the job being printed: printed columns (-1 the row-number column), the first data
    ' row of each page, the last data row, the page being drawn, sizes in 1/100 inch (pScale: pixels
    ' to them, scaled to fit the width), the text scale pTextScale and the margins.
    Private pCols As List(Of Integer), pStarts As List(Of Integer), pLast, pPage As Integer
    Private pScale, pRowH, pHeadH, pLeft, pWidth, pTextScale As Single
    Private pFont As Font
    Private pMargins As Rectangle

    ' Centimetres to hundredths of an inch.
    Private Shared Function CmToHundredths(ByVal cm As Double) As Integer
        Return CInt(cm * 100 / 2.54)
    End Function

    Private Shared Function HundredthsToCm(ByVal hundredths As Integer) As Double
        Return Math.Round(hundredths * 2.54 / 100, 1)
    End Function

    ' Data rows, without the row for a new record.
    Friend Function DataRows() As Integer
        Return If(Data Is Nothing, 0, Data.Count)
    End Function

    Private Function MakeDocument() As PrintDocument
        Dim doc As New PrintDocument
        doc.DocumentName = PageSetup.DocumentName
        With doc.DefaultPageSettings
            .Landscape = PageSetup.Landscape
            .Margins = New Margins(CmToHundredths(PageSetup.LeftMargin), CmToHundredths(PageSetup.RightMargin), CmToHundredths(PageSetup.TopMargin), CmToHundredths(PageSetup.BottomMargin))
        End With
        AddHandler doc.BeginPrint, Sub() pPage = 0
        AddHandler doc.PrintPage, AddressOf PrintPage
        Return doc
    End Function

    Public Sub PrintPreview()
        Using dlg As New PrintPreviewDialog
            dlg.Document = MakeDocument()
            dlg.StartPosition = FormStartPosition.Manual
            dlg.Bounds = Screen.PrimaryScreen.WorkingArea
            dlg.ShowDialog()
        End Using
    End Sub

    ' Prints to the default printer.
    Public Sub Print()
        MakeDocument().Print()
    End Sub

    Public Sub ShowPageSetupDialog()
        Dim doc = MakeDocument()
        Using dlg As New PageSetupDialog
            dlg.Document = doc
            If dlg.ShowDialog() <> DialogResult.OK Then Return
            With dlg.PageSettings
                PageSetup.Landscape = .Landscape
                PageSetup.LeftMargin = HundredthsToCm(.Margins.Left)
                PageSetup.RightMargin = HundredthsToCm(.Margins.Right)
                PageSetup.TopMargin = HundredthsToCm(.Margins.Top)
                PageSetup.BottomMargin = HundredthsToCm(.Margins.Bottom)
            End With
        End Using
    End Sub

    Private Function TitlesHeight(ByVal page As Integer) As Single
        Dim h As Single = 0
        For Each t In ReportTitles.Items
            If page = 0 OrElse t.AllPages Then h += TitleHeight(t)
        Next
        Return h
    End Function

    ' A title's height in 1/100 inch: its given height in pixels, or its font's if that is taller.
    Private Shared Function TitleHeight(ByVal t As ReportTitle) As Single
        Return Math.Max(t.Height * 100.0F / 96, t.Font.GetHeight(100))
    End Function

    ' Works out the columns, the scale that fits the table between the margins, and the pages.
    Private Sub PlanPages()
        Dim m = pMargins
        pCols = New List(Of Integer)
        If PageSetup.PrintFixedColumn Then pCols.Add(-1)
        For Each c As DataGridViewColumn In View.Columns
            If c.Visible Then pCols.Add(c.Index)
        Next
        Dim w As Single = 0
        For Each c In pCols
            w += ColWidth(c)
        Next
        pScale = 100.0F / 96 * Math.Min(1.0F, m.Width / Math.Max(1.0F, w * 100 / 96))
        pWidth = w * pScale
        pLeft = If(PageSetup.CenterHorizontally, m.Left + (m.Width - pWidth) / 2, m.Left)
        pRowH = View.RowTemplate.Height * pScale
        pHeadH = View.ColumnHeadersHeight * pScale
        pFont = New Font(DefaultFont.FontFamily, DefaultFont.SizeInPoints * pScale * 96 / 100, DefaultFont.Style, GraphicsUnit.Point)
        pLast = DataRows()
        Dim t = Math.Min(PageSetup.PrintTitleRows, pLast)
        pStarts = New List(Of Integer)
        Dim r = 1
        Do
            Dim p = pStarts.Count
            pStarts.Add(r)
            Dim y = TableTop(p) + If(PageSetup.PrintFixedRow, pHeadH, 0) + If(p > 0, t * pRowH, 0)
            Dim first = True
            While r <= pLast AndAlso (first OrElse y + pRowH <= m.Bottom)
                y += pRowH
                r += 1
                first = False
            End While
        Loop While r <= pLast
    End Sub

    Private Function ColWidth(ByVal c As Integer) As Integer
        Return If(c < 0, View.RowHeadersWidth, View.Columns(c).Width)
    End Function

    Private Function TableTop(ByVal page As Integer) As Single
        Return Math.Max(pMargins.Top, CmToHundredths(PageSetup.HeaderMargin) + TitlesHeight(page))
    End Function

    Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim g = e.Graphics, ps = e.PageSettings, bw = PageSetup.BlackAndWhite
        ' The page from its paper and margins: Mono gives a landscape page portrait PageBounds and
        ' MarginBounds mixed from both.
        Dim pw = ps.PaperSize.Width, ph = ps.PaperSize.Height
        If ps.Landscape Then
            pw = ps.PaperSize.Height
            ph = ps.PaperSize.Width
        End If
        pMargins = New Rectangle(ps.Margins.Left, ps.Margins.Top, pw - ps.Margins.Left - ps.Margins.Right, ph - ps.Margins.Top - ps.Margins.Bottom)
        Dim m = pMargins
        Dim mono = Type.GetType("Mono.Runtime") IsNot Nothing, preview = CType(sender, PrintDocument).PrintController.IsPreview
        pTextScale = If(mono AndAlso Not preview, 0.72F, 1)
        ' Mono's preview pages are portrait whatever the orientation: a landscape page is shrunk to fit.
        If mono AndAlso preview AndAlso ps.Landscape Then g.ScaleTransform(CSng(ph / pw), CSng(ph / pw))
        If pPage = 0 Then PlanPages()
        Dim y As Single = CmToHundredths(PageSetup.HeaderMargin)
        For Each t In ReportTitles.Items
            If pPage > 0 AndAlso Not t.AllPages Then Continue For
            Dim h = TitleHeight(t)
            Dim rc = If(t.AlignTo = AlignToEnum.Margin, New RectangleF(m.Left, y, m.Width, h), New RectangleF(pLeft, y, pWidth, h))
            Dim parts = t.Text.Split("|"c)
            Using b As New SolidBrush(If(bw, Color.Black, t.Color))
                If parts.Length = 1 Then
                    Dim a = If(t.Alignment = HorizontalAlignment.Center, StringAlignment.Center, If(t.Alignment = HorizontalAlignment.Right, StringAlignment.Far, StringAlignment.Near))
                    DrawText(g, t.Text, t.Font, b, rc, a)
                Else
                    For i = 0 To Math.Min(2, parts.Length - 1)
                        DrawText(g, parts(i), t.Font, b, rc, CType(i, StringAlignment))
                    Next
                End If
            End Using
            y += h
        Next
        y = TableTop(pPage)
        If PageSetup.PrintFixedRow Then
            PrintRow(g, 0, y, pHeadH)
            y += pHeadH
        End If
        If pPage > 0 Then
            For r = 1 To Math.Min(PageSetup.PrintTitleRows, pLast)
                PrintRow(g, r, y, pRowH)
                y += pRowH
            Next
        End If
        Dim last = If(pPage + 1 < pStarts.Count, pStarts(pPage + 1) - 1, pLast)
        For r = pStarts(pPage) To last
            PrintRow(g, r, y, pRowH)
            y += pRowH
        Next
        If PageSetup.CenterFooter <> "" Then
            Dim text = PageSetup.CenterFooter.Replace("&n", CStr(pStarts.Count)).Replace("&p", CStr(pPage + 1))
            Dim fh = pFont.GetHeight(100)
            DrawText(g, text, pFont, Brushes.Black, New RectangleF(m.Left, ph - CmToHundredths(PageSetup.FooterMargin) - fh, m.Width, fh), StringAlignment.Center)
        End If
        pPage += 1
        e.HasMorePages = pPage < pStarts.Count
    End Sub

    ' Row 0 is the header row; column -1 the row-number column.
    Private Sub PrintRow(ByVal g As Graphics, ByVal r As Integer, ByVal y As Single, ByVal h As Single)
        Dim x = pLeft, bw = PageSetup.BlackAndWhite
        For Each c In pCols
            Dim w = ColWidth(c) * pScale
            Dim rc As New RectangleF(x, y, w, h)
            Dim fixed = r = 0 OrElse c < 0
            Dim text = GetText(r, c + 1)
            Dim a = StringAlignment.Center
            If Not fixed Then
                If TypeOf View.Columns(c) Is DataGridViewCheckBoxColumn Then
                    text = If(text = "True", "√", "")
                ElseIf View.Columns(c).DefaultCellStyle.Alignment <> DataGridViewContentAlignment.MiddleCenter Then
                    a = StringAlignment.Near
                End If
            End If
            If Not bw Then
                Using b As New SolidBrush(If(fixed, SystemColors.Control, View.Rows(r - 1).Cells(c).InheritedStyle.BackColor))
                    g.FillRectangle(b, rc)
                End Using
            End If
            DrawText(g, text, pFont, Brushes.Black, rc, a)
            If PageSetup.PrintGridLines Then
                Using p As New Pen(If(bw, Color.Black, View.GridColor), 1)
                    g.DrawRectangle(p, rc.X, rc.Y, rc.Width, rc.Height)
                End Using
            End If
            x += w
        Next
    End Sub

    ' Mono's printer graphics (not its preview ones) drop text laid out in a rectangle in 1/100 inch,
    ' and in points draw it 100/72 too large: there text goes in points with its size scaled.
    Private Sub DrawText(ByVal g As Graphics, ByVal text As String, ByVal f As Font, ByVal b As Brush, ByVal rc As RectangleF, ByVal a As StringAlignment)
        rc.Inflate(-2, 0)
        Using sf As New StringFormat With {.Alignment = a, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
            If pTextScale = 1 Then
                g.DrawString(text, f, b, rc, sf)
            Else
                g.PageUnit = GraphicsUnit.Point
                Using f2 As New Font(f.FontFamily, f.SizeInPoints * pTextScale, f.Style)
                    g.DrawString(text, f2, b, New RectangleF(rc.X * pTextScale, rc.Y * pTextScale, rc.Width * pTextScale, rc.Height * pTextScale), sf)
                End Using
                g.PageUnit = GraphicsUnit.Display
            End If
        End Using
    End Sub

    ' Writes the visible columns to an .xls workbook (sheet Sheet1): the header row first when
    ' withHeaderRow, the row-number column first when withRowNumbers. Numbers and Booleans keep
    ' their type; other values go as text.
    Public Sub ExportToExcel(ByVal fileName As String, ByVal withHeaderRow As Boolean, ByVal withRowNumbers As Boolean)
        Dim wb As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim sh = wb.CreateSheet("Sheet1")
        Dim cols As New List(Of Integer)
        If withRowNumbers Then cols.Add(0)
        For Each c As DataGridViewColumn In View.Columns
            If c.Visible Then cols.Add(c.Index + 1)
        Next
        Dim xr = 0
        For r = If(withHeaderRow, 0, 1) To DataRows()
            Dim row = sh.CreateRow(xr)
            xr += 1
            For i = 0 To cols.Count - 1
                Dim cell = row.CreateCell(i), c = cols(i)
                Dim v As Object = Nothing
                If r > 0 AndAlso c > 0 Then v = Data(r - 1)(View.Columns(c - 1).Name)
                Dim code = If(v Is Nothing, TypeCode.Empty, Type.GetTypeCode(v.GetType()))
                If code = TypeCode.Boolean Then
                    cell.SetCellValue(CBool(v))
                ElseIf code >= TypeCode.SByte AndAlso code <= TypeCode.Decimal Then
                    cell.SetCellValue(Convert.ToDouble(v))
                Else
                    cell.SetCellValue(GetText(r, c))
                End If
            Next
        Next
        For i = 0 To cols.Count - 1
            sh.SetColumnWidth(i, Math.Min(255 * 256, ColWidth(cols(i) - 1) * 256 \ 7))
        Next
        Using fs As New IO.FileStream(fileName, IO.FileMode.Create, IO.FileAccess.Write)
            wb.Write(fs)
        End Using
    End Sub
End Class
