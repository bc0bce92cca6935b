' Stand-in for the part of iText 7 that src/PDFRequi_Helper.vb calls (iText.Kernel.*, iText.Layout.*,
' iText.IO.Image). The elements only record what the caller asks for; Document.Close() lays them out
' with PDFsharp-MigraDoc 6.2.4 and writes the PDF to the path given to PdfWriter.
' iText defaults kept: A4, 36pt margins, Helvetica 12pt, cell padding 2pt, cell border 0.5pt black.
Imports System.IO
Imports System.Net
Imports MD = MigraDoc.DocumentObjectModel
Imports MigraDoc.Rendering
Imports iText.Kernel.Colors
Imports iText.Kernel.Font
Imports iText.Layout.Borders
Imports iText.Layout.Properties

Namespace iText.Kernel.Pdf
    Public Class PdfWriter
        Friend ReadOnly FilePath As String
        Public Sub New(filePath As String)
            Me.FilePath = filePath
        End Sub
        ''' <summary>Nothing is held open here: Document.Close writes the file.</summary>
        Public Sub Close()
        End Sub
    End Class

    Public Class PdfDocument
        Friend ReadOnly Writer As PdfWriter
        Public Sub New(writer As PdfWriter)
            Me.Writer = writer
        End Sub
    End Class
End Namespace

Namespace iText.Kernel.Font
    Public Class PdfFont
        Friend Family As String = "Helvetica", Bold As Boolean, Italic As Boolean
    End Class

    Public NotInheritable Class PdfFontFactory
        ''' <summary>Standard font names such as "Helvetica-Bold" or "Times-Italic".</summary>
        Public Shared Function CreateFont(name As String) As PdfFont
            ' Any name is accepted here and reduced to a family (the text before the first dash)
            ' plus bold and italic flags. iText instead throws when the name is neither a standard
            ' font nor a readable font file.
            Dim parts = name.Split("-"c)
            Dim f As New PdfFont With {.Family = parts(0)}
            If parts.Length > 1 Then
                f.Bold = parts(1).Contains("Bold")
                f.Italic = parts(1).Contains("Oblique") OrElse parts(1).Contains("Italic")
            End If
            Return f
        End Function
    End Class
End Namespace

Namespace iText.Kernel.Colors
    Public Class Color
        Friend R, G, B As Byte
    End Class

    Public Class DeviceRgb
        Inherits Color
        Public Sub New(r As Integer, g As Integer, b As Integer)
            Me.R = CByte(r) : Me.G = CByte(g) : Me.B = CByte(b)
        End Sub
    End Class

    Public NotInheritable Class ColorConstants
        Public Shared ReadOnly BLACK As Color = New DeviceRgb(0, 0, 0)
    End Class
End Namespace

Namespace iText.IO.Image
    Public Class ImageData
        Friend Bytes As Byte()
    End Class

    Public NotInheritable Class ImageDataFactory
        ''' <summary>Reads the image from a local path or a URL (http, ftp, file). Throws when it cannot be read.</summary>
        Public Shared Function Create(filename As String) As ImageData
            Dim uri As Uri = Nothing
            Dim bytes As Byte()
            If filename.Contains("://") AndAlso System.Uri.TryCreate(filename, UriKind.Absolute, uri) Then
                Using wc As New WebClient()
                    bytes = wc.DownloadData(uri)
                End Using
            Else
                bytes = File.ReadAllBytes(filename)
            End If
            Return New ImageData With {.Bytes = bytes}
        End Function
    End Class
End Namespace

Namespace iText.Layout.Properties
    Public Enum TextAlignment
        LEFT
        CENTER
        RIGHT
    End Enum

    Public Enum HorizontalAlignment
        LEFT
        CENTER
        RIGHT
    End Enum

    Public Class UnitValue
        Friend IsPercent As Boolean, Value As Single
        Public Shared Function CreatePercentValue(value As Single) As UnitValue
            Return New UnitValue With {.IsPercent = True, .Value = value}
        End Function
        Friend Shared Function CreatePointValue(value As Single) As UnitValue
            Return New UnitValue With {.Value = value}
        End Function
        ''' <summary>Relative column widths turned into percentages of the table width.</summary>
        Public Shared Function CreatePercentArray(values As Single()) As UnitValue()
            Dim sum = values.Sum()
            Return values.Select(Function(v) CreatePercentValue(v * 100.0F / sum)).ToArray()
        End Function
    End Class
End Namespace

Namespace iText.Layout.Borders
    Public MustInherit Class Border
        ''' <summary>As in iText, "no border" is Nothing.</summary>
        Public Shared ReadOnly NO_BORDER As Border = Nothing
        Friend Width As Single
    End Class

    Public Class SolidBorder
        Inherits Border
        Public Sub New(width As Single)
            Me.Width = width
        End Sub
    End Class
End Namespace

Namespace iText.Layout

    ''' <summary>Style settings shared by all elements; each setter returns the element itself.</summary>
    Public MustInherit Class ElementPropertyContainer(Of T As ElementPropertyContainer(Of T))
        Friend Font As PdfFont, FontSize As Single?, Bold As Boolean?, FontColor As Color, Background As Color
        Friend Align As TextAlignment?, HAlign As HorizontalAlignment?
        Friend BorderSet As Boolean, Border As Border
        Friend Padding As Single() ' top, right, bottom, left
        Friend MarginTop As Single, MarginBottom As Single
        Friend Width As UnitValue, Height As Single?

        Private Function Self() As T
            Return DirectCast(Me, T)
        End Function
        Public Function SetFont(font As PdfFont) As T
            Me.Font = font : Return Self()
        End Function
        Public Function SetFontSize(size As Single) As T
            FontSize = size : Return Self()
        End Function
        Public Function SetBold() As T
            Bold = True : Return Self()
        End Function
        Public Function SetFontColor(color As Color) As T
            FontColor = color : Return Self()
        End Function
        Public Function SetBackgroundColor(color As Color) As T
            Background = color : Return Self()
        End Function
        Public Function SetTextAlignment(alignment As TextAlignment) As T
            Align = alignment : Return Self()
        End Function
        Public Function SetHorizontalAlignment(alignment As HorizontalAlignment) As T
            HAlign = alignment : Return Self()
        End Function
        Public Function SetBorder(border As Border) As T
            BorderSet = True : Me.Border = border : Return Self()
        End Function
        Public Function SetPadding(padding As Single) As T
            Me.Padding = {padding, padding, padding, padding} : Return Self()
        End Function
        Public Function SetPaddingTop(padding As Single) As T
            If Me.Padding Is Nothing Then Me.Padding = {2, 2, 2, 2}
            Me.Padding(0) = padding : Return Self()
        End Function
        Public Function SetMarginTop(margin As Single) As T
            MarginTop = margin : Return Self()
        End Function
        Public Function SetMarginBottom(margin As Single) As T
            MarginBottom = margin : Return Self()
        End Function
        Public Function SetWidth(width As Single) As T
            Me.Width = UnitValue.CreatePointValue(width) : Return Self()
        End Function
        Public Function SetWidth(width As UnitValue) As T
            Me.Width = width : Return Self()
        End Function
        Public Function SetHeight(height As Single) As T
            Me.Height = height : Return Self()
        End Function
    End Class

    Public Class Document
        Private ReadOnly pdf As Kernel.Pdf.PdfDocument
        Private ReadOnly items As New List(Of Object)
        Public Sub New(pdfDoc As Kernel.Pdf.PdfDocument)
            pdf = pdfDoc
        End Sub
        Public Function Add(element As Element.Paragraph) As Document
            items.Add(element) : Return Me
        End Function
        Public Function Add(element As Element.Table) As Document
            items.Add(element) : Return Me
        End Function
        ''' <summary>Lays the elements out and writes the file.</summary>
        Public Sub Close()
            PdfRender.Save(PdfRender.Build(items), pdf.Writer.FilePath)
        End Sub
    End Class
End Namespace

Namespace iText.Layout.Element

    Public Class Paragraph
        Inherits ElementPropertyContainer(Of Paragraph)
        Friend ReadOnly Text As String
        Public Sub New(text As String)
            Me.Text = If(text, "")
        End Sub
    End Class

    Public Class Image
        Inherits ElementPropertyContainer(Of Image)
        Friend ReadOnly Data As IO.Image.ImageData
        Friend AutoScale As Boolean
        Public Sub New(data As IO.Image.ImageData)
            Me.Data = data
        End Sub
        ''' <summary>
        ''' In this stub, auto-scaling only locks the aspect ratio. The image is not shrunk or grown
        ''' to fit its cell as iText does.
        ''' </summary>
        Public Function SetAutoScale(value As Boolean) As Image
            AutoScale = value : Return Me
        End Function
    End Class

    Public Class Cell
        Inherits ElementPropertyContainer(Of Cell)
        Friend ReadOnly Content As New List(Of Object)
        Public Function Add(element As Paragraph) As Cell
            Content.Add(element) : Return Me
        End Function
        Public Function Add(element As Image) As Cell
            Content.Add(element) : Return Me
        End Function
    End Class

    Public Class Table
        Inherits ElementPropertyContainer(Of Table)
        Friend ReadOnly Columns As UnitValue()
        Friend ReadOnly Cells As New List(Of Cell)
        Public Sub New(columnWidths As UnitValue())
            Columns = columnWidths
        End Sub
        Public Sub New(numColumns As Integer)
            Me.New(UnitValue.CreatePercentArray(Enumerable.Repeat(1.0F, numColumns).ToArray()))
        End Sub
        Public Function UseAllAvailableWidth() As Table
            Return SetWidth(UnitValue.CreatePercentValue(100))
        End Function
        Public Function AddCell(cell As Cell) As Table
            Cells.Add(cell) : Return Me
        End Function
    End Class
End Namespace

Namespace iText
    ''' <summary>Turns the recorded elements into a MigraDoc document.</summary>
    Friend Module PdfRender
        Private Const PageMargin As Double = 36

        Friend Function Build(items As IEnumerable(Of Object)) As MD.Document
            PdfFonts.Install()
            Dim doc As New MD.Document()
            Dim st = doc.Styles(MD.StyleNames.Normal)
            st.Font.Name = "Helvetica" : st.Font.Size = 12
            Dim sec = doc.AddSection()
            With sec.PageSetup
                .PageFormat = MD.PageFormat.A4
                .PageWidth = MD.Unit.FromPoint(595) : .PageHeight = MD.Unit.FromPoint(842)
                .TopMargin = PageMargin : .BottomMargin = PageMargin : .LeftMargin = PageMargin : .RightMargin = PageMargin
            End With
            Dim usable = 595 - 2 * PageMargin
            For Each it In items
                If TypeOf it Is Layout.Element.Paragraph Then
                    AddParagraph(sec, DirectCast(it, Layout.Element.Paragraph), Nothing)
                Else
                    AddTable(sec, DirectCast(it, Layout.Element.Table), usable)
                End If
            Next
            Return doc
        End Function

        Friend Sub Save(doc As MD.Document, path As String)
            ' PDFsharp's Flate streams come out truncated under Mono (the last deflate block is not flushed), so
            ' everything is stored uncompressed.
            Dim pdf As New PdfSharp.Pdf.PdfDocument()
            pdf.Options.NoCompression = True
            pdf.Options.CompressContentStreams = False
            Dim r As New PdfDocumentRenderer() With {.Document = doc, .PdfDocument = pdf}
            r.RenderDocument()
            pdf.Save(path)
        End Sub

        Private Function ToColor(c As Kernel.Colors.Color) As MD.Color
            Return MD.Color.FromRgb(c.R, c.G, c.B)
        End Function

        Private Function ToAlign(a As Layout.Properties.TextAlignment) As MD.ParagraphAlignment
            Select Case a
                Case Layout.Properties.TextAlignment.CENTER : Return MD.ParagraphAlignment.Center
                Case Layout.Properties.TextAlignment.RIGHT : Return MD.ParagraphAlignment.Right
            End Select
            Return MD.ParagraphAlignment.Left
        End Function

        ' The cell's font settings are inherited by its paragraphs unless they set their own.
        Private Function AddParagraph(container As Object, p As Layout.Element.Paragraph, cell As Layout.Element.Cell) As MD.Paragraph
            ' Only font, size, colour, alignment and bold are read from a paragraph; its margins,
            ' padding, border, background and width are ignored, whereas iText applies them. Font
            ' settings here come only from the paragraph or its cell, while iText also inherits
            ' them from the table.
            Dim para As MD.Paragraph = container.AddParagraph()
            Dim font = If(p.Font, cell?.Font)
            Dim size = If(p.FontSize, cell?.FontSize)
            Dim col = If(p.FontColor, cell?.FontColor)
            Dim align = If(p.Align, cell?.Align)
            If font IsNot Nothing Then
                para.Format.Font.Name = font.Family : para.Format.Font.Bold = font.Bold : para.Format.Font.Italic = font.Italic
            End If
            If p.Bold.GetValueOrDefault() Then para.Format.Font.Bold = True
            If size.HasValue Then para.Format.Font.Size = size.Value
            If col IsNot Nothing Then para.Format.Font.Color = ToColor(col)
            If align.HasValue Then para.Format.Alignment = ToAlign(align.Value)
            Dim lines = p.Text.Replace(vbCrLf, vbLf).Split(ChrW(10))
            For i = 0 To lines.Length - 1
                If i > 0 Then para.AddLineBreak()
                If lines(i) <> "" Then para.AddText(lines(i))
            Next
            Return para
        End Function

        Private Sub AddSpacer(sec As MD.Section, height As Single)
            If height <= 0 Then Return
            Dim p = sec.AddParagraph()
            p.Format.Font.Size = 1
            p.Format.LineSpacingRule = MD.LineSpacingRule.Exactly
            p.Format.LineSpacing = MD.Unit.FromPoint(height)
        End Sub

        Private Sub AddTable(sec As MD.Section, t As Layout.Element.Table, usable As Double)
            AddSpacer(sec, t.MarginTop)
            Dim total = usable
            ' A height or background colour set on the table is ignored here, unlike iText, which
            ' applies both.
            If t.Width IsNot Nothing Then total = If(t.Width.IsPercent, usable * t.Width.Value / 100, Math.Min(usable, t.Width.Value))
            Dim tbl = sec.AddTable()
            tbl.LeftPadding = 0 : tbl.RightPadding = 0 : tbl.TopPadding = 0 : tbl.BottomPadding = 0
            tbl.Borders.Visible = False
            Dim n = t.Columns.Length
            For Each c In t.Columns
                tbl.AddColumn(MD.Unit.FromPoint(If(c.IsPercent, total * c.Value / 100, c.Value)))
            Next
            Dim nRows = CInt(Math.Ceiling(t.Cells.Count / n))
            For r = 0 To nRows - 1
                tbl.AddRow()
            Next
            If t.HAlign.HasValue Then
                tbl.Rows.Alignment = If(t.HAlign = Layout.Properties.HorizontalAlignment.CENTER, MD.Tables.RowAlignment.Center,
                                        If(t.HAlign = Layout.Properties.HorizontalAlignment.RIGHT, MD.Tables.RowAlignment.Right, MD.Tables.RowAlignment.Left))
            End If
            For i = 0 To t.Cells.Count - 1
                Dim c = t.Cells(i)
                Dim mc = tbl.Rows(i \ n).Cells(i Mod n)
                ' A height set on a cell is ignored here, unlike iText, which makes the cell at
                ' least that tall.
                If c.Background IsNot Nothing Then mc.Shading.Color = ToColor(c.Background)
                ' Default cell border 0.5pt; NO_BORDER hides it.
                Dim bw As Single = If(c.BorderSet, If(c.Border Is Nothing, 0, c.Border.Width), 0.5F)
                If bw > 0 Then
                    mc.Borders.Visible = True : mc.Borders.Width = bw : mc.Borders.Color = MD.Colors.Black
                Else
                    mc.Borders.Visible = False
                End If
                Dim pad = If(c.Padding, New Single() {2, 2, 2, 2})
                Dim paras As New List(Of MD.Paragraph)
                For Each el In c.Content
                    If TypeOf el Is Layout.Element.Paragraph Then
                        paras.Add(AddParagraph(mc, DirectCast(el, Layout.Element.Paragraph), c))
                    Else
                        Dim im = DirectCast(el, Layout.Element.Image)
                        Dim p = mc.AddParagraph()
                        Dim ha = If(im.HAlign.HasValue, CType(CInt(im.HAlign.Value), Layout.Properties.TextAlignment), c.Align.GetValueOrDefault())
                        p.Format.Alignment = ToAlign(ha)
                        Dim img = p.AddImage("base64:" & Convert.ToBase64String(im.Data.Bytes))
                        ' A percent width from CreatePercentValue is used as points here, while
                        ' iText treats it as a share of the available width.
                        If im.Width IsNot Nothing Then img.Width = MD.Unit.FromPoint(im.Width.Value)
                        If im.Height.HasValue Then img.Height = MD.Unit.FromPoint(im.Height.Value)
                        img.LockAspectRatio = im.AutoScale OrElse Not (im.Width IsNot Nothing AndAlso im.Height.HasValue)
                        paras.Add(p)
                    End If
                Next
                If paras.Count = 0 Then paras.Add(mc.AddParagraph())
                For Each p In paras
                    p.Format.LeftIndent = pad(3) : p.Format.RightIndent = pad(1)
                Next
                paras(0).Format.SpaceBefore = pad(0)
                paras(paras.Count - 1).Format.SpaceAfter = pad(2)
            Next
            ' A table border (SetBorder on the table) is drawn around the outside.
            If t.BorderSet AndAlso t.Border IsNot Nothing Then
                Dim w = t.Border.Width
                For r = 0 To nRows - 1
                    For col = 0 To n - 1
                        Dim mc = tbl.Rows(r).Cells(col)
                        If r = 0 Then mc.Borders.Top.Width = w : mc.Borders.Top.Visible = True
                        If r = nRows - 1 Then mc.Borders.Bottom.Width = w : mc.Borders.Bottom.Visible = True
                        If col = 0 Then mc.Borders.Left.Width = w : mc.Borders.Left.Visible = True
                        If col = n - 1 Then mc.Borders.Right.Width = w : mc.Borders.Right.Visible = True
                    Next
                Next
            End If
            AddSpacer(sec, t.MarginBottom)
        End Sub
    End Module
End Namespace
