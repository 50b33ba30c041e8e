' Stand-in for DevExpress controls: the GridView exports (text, XLS/XLSX through NPOI, PDF through PDFsharp).
Imports NPOI.SS.UserModel
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts

Namespace DevExpress.XtraGrid.Views.Grid
    Partial Public Class GridView
        ''' <summary>All rows' visible cells, tab-separated, after a line of column captions.</summary>
        Public Sub ExportToText(filePath As String)
            System.IO.File.WriteAllLines(filePath, TextLines(Enumerable.Range(0, RowCount), True))
        End Sub

        Public Sub ExportToXls(filePath As String)
            ExportToWorkbook(New NPOI.HSSF.UserModel.HSSFWorkbook(), filePath)
        End Sub

        Public Sub ExportToXlsx(filePath As String)
            ExportToWorkbook(New NPOI.XSSF.UserModel.XSSFWorkbook(), filePath)
        End Sub

        ''' <summary>One sheet: a caption row, then a row per grid row; numbers and dates keep their type.</summary>
        Private Sub ExportToWorkbook(book As IWorkbook, filePath As String)
            Dim columns = VisibleColumns()
            Dim sheet = book.CreateSheet("Sheet")
            Dim dateStyle = book.CreateCellStyle()
            dateStyle.DataFormat = book.CreateDataFormat().GetFormat("yyyy-mm-dd hh:mm:ss")
            Dim header = sheet.CreateRow(0)
            For c = 0 To columns.Count - 1
                header.CreateCell(c).SetCellValue(columns(c).Caption)
            Next
            For r = 0 To RowCount - 1
                Dim row = sheet.CreateRow(r + 1)
                For c = 0 To columns.Count - 1
                    Dim value = GetRowCellValue(r, columns(c))
                    Dim cell = row.CreateCell(c)
                    If TypeOf value Is Date Then
                        cell.SetCellValue(CDate(value))
                        cell.CellStyle = dateStyle
                    ElseIf value IsNot Nothing AndAlso Type.GetTypeCode(value.GetType()) >= TypeCode.SByte AndAlso Type.GetTypeCode(value.GetType()) <= TypeCode.Decimal Then
                        cell.SetCellValue(Convert.ToDouble(value))
                    ElseIf value IsNot Nothing Then
                        cell.SetCellValue(value.ToString())
                    End If
                Next
            Next
            Using stream As New System.IO.FileStream(filePath, System.IO.FileMode.Create)
                book.Write(stream)
            End Using
        End Sub

        ''' <summary>A table of the visible columns and all rows, columns fitted to their text, the header repeated on each page.</summary>
        Public Sub ExportToPdf(filePath As String)
            If GlobalFontSettings.FontResolver Is Nothing Then GlobalFontSettings.FontResolver = New PdfSharp.Snippets.Font.FailsafeFontResolver()
            Const margin As Double = 36, lineHeight As Double = 14, pad As Double = 3
            Dim font As New XFont("Arial", 9)
            Dim bold As New XFont("Arial", 9, XFontStyleEx.Bold)
            Dim cells = TextLines(Enumerable.Range(0, RowCount), True).Select(Function(l) l.Split(ControlChars.Tab)).ToList()
            Dim document As New PdfSharp.Pdf.PdfDocument()
            Dim page = document.AddPage()
            Dim g = XGraphics.FromPdfPage(page)
            Dim widths = Enumerable.Range(0, cells(0).Length).Select(Function(c) cells.Max(Function(l) g.MeasureString(l(c), bold).Width) + 2 * pad).ToList()
            Dim scale = Math.Min(1, (page.Width.Point - 2 * margin) / Math.Max(1, widths.Sum()))
            Dim y = margin
            For i = 0 To cells.Count - 1
                If y + lineHeight > page.Height.Point - margin Then
                    g.Dispose()
                    page = document.AddPage()
                    g = XGraphics.FromPdfPage(page)
                    y = margin
                    DrawPdfLine(g, cells(0), widths, scale, y, bold, margin, pad, lineHeight)
                    y += lineHeight
                End If
                DrawPdfLine(g, cells(i), widths, scale, y, If(i = 0, bold, font), margin, pad, lineHeight)
                y += lineHeight
            Next
            g.Dispose()
            document.Save(filePath)
        End Sub

        Private Shared Sub DrawPdfLine(g As XGraphics, line As String(), widths As List(Of Double), scale As Double, y As Double, font As XFont, margin As Double, pad As Double, lineHeight As Double)
            Dim x = margin
            For c = 0 To line.Length - 1
                Dim box As New XRect(x, y, widths(c) * scale, lineHeight)
                g.DrawRectangle(XPens.LightGray, box)
                g.DrawString(line(c), font, XBrushes.Black, New XRect(x + pad, y, box.Width - pad, lineHeight), XStringFormats.CenterLeft)
                x += box.Width
            Next
        End Sub
    End Class
End Namespace
