' Stand-in for Microsoft.Office.Interop.Excel as src/ExcelHelper.vb and src/frmMainValida.CountsExportAndFilters.vb use it:
' plain classes (so "New Excel.Application" works) handing on to ClosedXML 0.105.1. ExportAsFixedFormat
' renders the visible used range of each sheet to PDF with PDFsharp-MigraDoc (no Excel, no LibreOffice).
Imports System.IO
Imports ClosedXML.Excel
Imports MD = MigraDoc.DocumentObjectModel

Namespace Microsoft.Office.Interop.Excel
    Public Enum XlFixedFormatType
        xlTypePDF = 0
    End Enum

    Public Enum XlFixedFormatQuality
        xlQualityStandard = 0
    End Enum

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks()
        Private _visible As Boolean

        ''' <summary>Showing Excel: every open workbook is saved (new ones under a temp name) and offered to the desktop.</summary>
        Public Property Visible As Boolean
            Get
                Return _visible
            End Get
            Set(value As Boolean)
                _visible = value
                If Not value Then Return
                For Each wb In Workbooks.Items
                    If wb.Path Is Nothing Then
                        wb.Path = IO.Path.Combine(IO.Path.GetTempPath(), $"Libro{Workbooks.Items.IndexOf(wb) + 1}_{Date.Now:yyyyMMdd_HHmmss}.xlsx")
                    End If
                    wb.Save()
                    Console.WriteLine("Excel: workbook shown as " & wb.Path)
                    Try
                        Process.Start(wb.Path)
                    Catch ex As Exception
                        ' No program to open it with; the file stays for the user.
                    End Try
                Next
            End Set
        End Property

        Public Sub Quit()
            Workbooks.Items.Clear()
        End Sub
    End Class

    Public Class Workbooks
        Friend ReadOnly Items As New List(Of Workbook)
        Public Function Open(Filename As String) As Workbook
            Dim wb As New Workbook(New XLWorkbook(Filename), Filename)
            Items.Add(wb) : Return wb
        End Function
        Public Function Add() As Workbook
            Dim x As New XLWorkbook()
            x.AddWorksheet("Hoja1")
            Dim wb As New Workbook(x, Nothing)
            Items.Add(wb) : Return wb
        End Function
    End Class

    Public Class Workbook
        Friend ReadOnly Book As XLWorkbook
        Friend Path As String
        Public ReadOnly Property Sheets As Sheets

        Friend Sub New(book As XLWorkbook, path As String)
            Me.Book = book : Me.Path = path
            Sheets = New Sheets(Me)
        End Sub

        Public Sub Save()
            If Path Is Nothing Then Throw New InvalidOperationException("The workbook has no file name yet.")
            Book.SaveAs(Path)
        End Sub

        ''' <summary>Unsaved changes are dropped (SaveChanges is not applied).</summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing)
            Book.Dispose()
        End Sub

        ''' <summary>Writes the visible used range of every sheet as a PDF table (From/To pages are not applied).</summary>
        Public Sub ExportAsFixedFormat(Type As XlFixedFormatType, Optional Filename As Object = Nothing, Optional Quality As Object = Nothing,
                                       Optional IncludeDocProperties As Object = Nothing, Optional IgnorePrintAreas As Object = Nothing,
                                       Optional From As Object = Nothing, Optional [To] As Object = Nothing,
                                       Optional OpenAfterPublish As Object = Nothing, Optional FixedFormatExtClassPtr As Object = Nothing)
            If Type <> XlFixedFormatType.xlTypePDF Then Throw New NotSupportedException("Only PDF export is available.")
            Dim target = If(Filename IsNot Nothing, CStr(Filename), IO.Path.ChangeExtension(Path, ".pdf"))
            SheetPdf.Export(Book, target)
        End Sub
    End Class

    Public Class Sheets
        Private ReadOnly owner As Workbook
        Friend Sub New(owner As Workbook)
            Me.owner = owner
        End Sub
        ''' <summary>A sheet by 1-based position.</summary>
        Default Public ReadOnly Property Item(Index As Object) As Worksheet
            Get
                ' Only a number is accepted here, and a sheet name makes CInt throw, while Excel's
                ' Sheets also takes a name. Each access wraps the sheet in a new Worksheet.
                Return New Worksheet(owner.Book.Worksheet(CInt(Index)))
            End Get
        End Property
    End Class

    Public Class Worksheet
        Friend ReadOnly Sheet As IXLWorksheet
        Friend Sub New(sheet As IXLWorksheet)
            Me.Sheet = sheet
        End Sub
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Sheet, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber)
            End Get
        End Property
        Public ReadOnly Property Rows As Range
            Get
                Return New Range(Sheet, 1, 1, XLHelper.MaxRowNumber, XLHelper.MaxColumnNumber, True)
            End Get
        End Property
    End Class

    Public Class Range
        Private ReadOnly ws As IXLWorksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, isRows As Boolean

        Friend Sub New(ws As IXLWorksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer, Optional isRows As Boolean = False)
            Me.ws = ws : Me.r1 = r1 : Me.c1 = c1 : Me.r2 = r2 : Me.c2 = c2 : Me.isRows = isRows
        End Sub

        ''' <summary>(row, column) relative to this range; on Rows, "first:last" (or one row number).</summary>
        Default Public ReadOnly Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Range
            Get
                If ColumnIndex IsNot Nothing Then
                    Dim r = r1 + CInt(RowIndex) - 1, c = c1 + CInt(ColumnIndex) - 1
                    Return New Range(ws, r, c, r, c)
                End If
                ' A single index without a column works only on Rows here, while Excel's
                ' Range.Item also takes one index on any range.
                If Not isRows Then Throw New NotSupportedException("Use Cells(row, column).")
                Dim p = CStr(RowIndex).Split(":"c)
                ' "5:10" gives rows 5 to 10 and "7" gives row 7 alone, across the columns of this
                ' range.
                Return New Range(ws, CInt(p(0)), c1, CInt(p(p.Length - 1)), c2, True)
            End Get
        End Property

        Public Function Resize(RowSize As Object, ColumnSize As Object) As Range
            Return New Range(ws, r1, c1, r1 + CInt(RowSize) - 1, c1 + CInt(ColumnSize) - 1)
        End Function

        ''' <summary>Writes one value to every cell, or an array across the cells in order.</summary>
        Public WriteOnly Property Value As Object
            Set(value As Object)
                Dim arr = TryCast(value, Array)
                Dim i = 0
                For r = r1 To r2
                    For c = c1 To c2
                        If arr Is Nothing Then
                            SetCell(ws.Cell(r, c), value)
                        ElseIf arr.Rank = 1 Then
                            ' A 1-D array runs on across rows here. For example, a 2x3 range given
                            ' 4 items gets items 0-2 in its first row, item 3 and then two blanks
                            ' in its second. Excel instead writes the array as one row, repeated
                            ' on every row, with #N/A past its end.
                            SetCell(ws.Cell(r, c), If(i < arr.Length, arr.GetValue(i), Nothing)) : i += 1
                        Else
                            ' The array is indexed from its own lower bounds, so a range larger
                            ' than the array throws here, where Excel would put #N/A in the extra
                            ' cells.
                            SetCell(ws.Cell(r, c), arr.GetValue(r - r1 + arr.GetLowerBound(0), c - c1 + arr.GetLowerBound(1)))
                        End If
                    Next
                Next
            End Set
        End Property

        Private Shared Sub SetCell(cell As IXLCell, v As Object)
            If v Is Nothing OrElse TypeOf v Is DBNull Then
                cell.Value = Blank.Value
            ElseIf TypeOf v Is Date Then
                cell.Value = CDate(v)
            ElseIf TypeOf v Is Boolean Then
                cell.Value = CBool(v)
            ElseIf TypeOf v Is String OrElse TypeOf v Is Char Then
                cell.Value = CStr(v)
            ElseIf TypeOf v Is IConvertible AndAlso Not TypeOf v Is [Enum] Then
                cell.Value = Convert.ToDouble(v)
            Else
                cell.Value = v.ToString()
            End If
        End Sub

        Public WriteOnly Property NumberFormat As Object
            Set(value As Object)
                ws.Range(r1, c1, r2, c2).Style.NumberFormat.Format = CStr(value)
            End Set
        End Property

        ''' <summary>Hides or shows the rows of the range.</summary>
        Public WriteOnly Property Hidden As Object
            Set(value As Object)
                ' Rows r1 to r2 are hidden whatever columns the range covers, while Excel accepts
                ' Hidden only on whole rows or columns.
                For Each row In ws.Rows(r1, r2)
                    If CBool(value) Then row.Hide() Else row.Unhide()
                Next
            End Set
        End Property
    End Class

    ''' <summary>Draws the used cells that are not hidden as a table: column widths, text as formatted, bold, fill colours, borders.</summary>
    Friend Module SheetPdf
        Friend Sub Export(book As XLWorkbook, pdfPath As String)
            PdfFonts.Install()
            Dim doc As New MD.Document()
            doc.Styles(MD.StyleNames.Normal).Font.Name = "Arial"
            For Each ws In book.Worksheets
                Dim used = ws.RangeUsed()
                If used Is Nothing Then Continue For
                Dim cols = Enumerable.Range(used.FirstColumn().ColumnNumber(), used.ColumnCount()).Where(Function(c) Not ws.Column(c).IsHidden).ToList()
                Dim rows = Enumerable.Range(used.FirstRow().RowNumber(), used.RowCount()).Where(Function(r) Not ws.Row(r).IsHidden).ToList()
                ' Excel column width is in characters; about 5.25pt each at 11pt Calibri.
                Dim widths = cols.Select(Function(c) Math.Max(ws.Column(c).Width, 0.5) * 5.25).ToList()
                Dim total = widths.Sum()
                Dim sec = doc.AddSection()
                Dim land = ws.PageSetup.PageOrientation = XLPageOrientation.Landscape
                ' Fixed 28 pt margins; the sheet's own page margins are ignored here, unlike
                ' Excel.
                Dim margin = 28.0
                With sec.PageSetup
                    .PageFormat = MD.PageFormat.A4
                    .PageWidth = MD.Unit.FromPoint(If(land, 842, 595)) : .PageHeight = MD.Unit.FromPoint(If(land, 595, 842))
                    .TopMargin = margin : .BottomMargin = margin : .LeftMargin = margin : .RightMargin = margin
                End With
                ' Like "fit to page width": the columns (and fonts) shrink when the sheet is wider than the page.
                Dim scale = Math.Min(1.0, (If(land, 842, 595) - 2 * margin) / total)
                Dim tbl = sec.AddTable()
                tbl.Borders.Visible = False
                tbl.TopPadding = 1 : tbl.BottomPadding = 1 : tbl.LeftPadding = 1 : tbl.RightPadding = 1
                For Each w In widths
                    tbl.AddColumn(MD.Unit.FromPoint(w * scale))
                Next
                For Each r In rows
                    Dim mr = tbl.AddRow()
                    If ws.Row(r).Height > 0 Then mr.Height = MD.Unit.FromPoint(ws.Row(r).Height * scale)
                    Dim covered = -1
                    For i = 0 To cols.Count - 1
                        If i <= covered Then Continue For
                        Dim cell = ws.Cell(r, cols(i))
                        Dim mc = mr.Cells(i)
                        Dim s = cell.Style
                        ' Text runs on over the empty cells to its right, as in Excel.
                        If cell.Value.IsText AndAlso Not s.Alignment.WrapText AndAlso (s.Alignment.Horizontal = XLAlignmentHorizontalValues.General OrElse s.Alignment.Horizontal = XLAlignmentHorizontalValues.Left) Then
                            Dim k = i
                            While k + 1 < cols.Count AndAlso ws.Cell(r, cols(k + 1)).Value.IsBlank
                                k += 1
                            End While
                            If k > i Then mc.MergeRight = k - i : covered = k
                        End If
                        ' Merged cell ranges of the sheet are not reproduced; only the run-on text
                        ' above joins cells.
                        Dim p = mc.AddParagraph(cell.GetFormattedString())
                        p.Format.Font.Size = Math.Max(4, s.Font.FontSize * scale)
                        p.Format.Font.Bold = s.Font.Bold
                        p.Format.Font.Italic = s.Font.Italic
                        If s.Font.FontColor.ColorType = XLColorType.Color Then p.Format.Font.Color = ToMd(s.Font.FontColor)
                        If s.Fill.PatternType = XLFillPatternValues.Solid AndAlso s.Fill.BackgroundColor.ColorType = XLColorType.Color Then
                            mc.Shading.Color = ToMd(s.Fill.BackgroundColor)
                        End If
                        Select Case s.Alignment.Horizontal
                            Case XLAlignmentHorizontalValues.Center, XLAlignmentHorizontalValues.CenterContinuous : p.Format.Alignment = MD.ParagraphAlignment.Center
                            Case XLAlignmentHorizontalValues.Right : p.Format.Alignment = MD.ParagraphAlignment.Right
                            Case XLAlignmentHorizontalValues.General
                                If cell.Value.IsNumber Then p.Format.Alignment = MD.ParagraphAlignment.Right
                        End Select
                        If s.Border.TopBorder <> XLBorderStyleValues.None Then mc.Borders.Top.Width = 0.5
                        If s.Border.BottomBorder <> XLBorderStyleValues.None Then mc.Borders.Bottom.Width = 0.5
                        If s.Border.LeftBorder <> XLBorderStyleValues.None Then mc.Borders.Left.Width = 0.5
                        If s.Border.RightBorder <> XLBorderStyleValues.None Then mc.Borders.Right.Width = 0.5
                    Next
                Next
            Next
            If doc.Sections.Count = 0 Then doc.AddSection()
            iText.PdfRender.Save(doc, pdfPath)
        End Sub

        Private Function ToMd(c As XLColor) As MD.Color
            Dim k = c.Color
            Return MD.Color.FromRgb(k.R, k.G, k.B)
        End Function
    End Module
End Namespace
