' Builds requisition PDFs with iText and opens each finished file with the system's associated
' application. The constructor only stores one requisition's header values, line items, signer
' names and signature image paths. CreatePdf renders a single requisition, while
' CreateListaCompraPdf merges several requisitions into one purchase list. Both methods lay out
' the same sequence: a title row with address and logo, a header table, the line-item table,
' observations and signature tables. Both share AddCellToTable for grid cells and AddSignatureCell
' for signature blocks, and resolve the logo and signature images against the FilePath app
' setting.
Imports System.Configuration
Imports iText.IO.Image
Imports iText.Kernel.Colors
Imports iText.Kernel.Font
Imports iText.Kernel.Pdf
Imports iText.Layout
Imports iText.Layout.Borders
Imports iText.Layout.Element
Imports iText.Layout.Properties

''' <summary>
''' State is set once in the constructor and only read by the two render methods, so one instance
''' can render the same data again to another path.
''' </summary>
Public Class PDFRequi_Helper
    Private Folio As String
    Private Estatus As Integer
    Private SegmentoNegocio As String
    Private DateAuth As String
    Private UnidadNegocio As String
    Private Observation As String
    ''' <summary>
    ''' The constructor replaces this list with its argument. Each dictionary is one line item read
    ''' by key: Quantity, UnidadMedida, ProductName and Motive, plus Id_Requi and Segmento in the
    ''' merged list.
    ''' </summary>
    Dim partidasList As List(Of Dictionary(Of String, String)) = New List(Of Dictionary(Of String, String))
    Dim IdsRequi As New HashSet(Of String)()
    ''' <summary>
    ''' Keyed by observation text, with the requisition id as the value. CreateListaCompraPdf prints
    ''' one grey block per entry, and two requisitions with identical text cannot both be stored.
    ''' </summary>
    Dim observacionesIdRequi As Dictionary(Of String, String) = New Dictionary(Of String, String)()
    ''' <summary>
    ''' Maps requisition id to segment. CreateListaCompraPdf prints its keys on the folio line and
    ''' its distinct values on the segment line.
    ''' </summary>
    Dim segmentosIdRequi As Dictionary(Of String, String) = Nothing
    Private SolicitanteNombre As String
    Private GerenteNombre As String
    Private ComprasNombre As String
    Private CreadorNombre As String
    Private SolicitanteSignaturePath As String
    Private GerenteSignaturePath As String
    Private ComprasSignaturePath As String
    Private CreadorSignaturePath As String

    ''' <summary>
    ''' Arguments are stored without validation. The last three optionals are needed by
    ''' CreateListaCompraPdf, which enumerates segmentosIdRequi and observacionesIdRequi directly,
    ''' so their Nothing defaults make it throw NullReferenceException there. CreatePdf never reads
    ''' them.
    ''' </summary>
    Public Sub New(folio As String, segmentoNegocio As String, dateAuth As String, unidadNegocio As String, observation As String, solicitanteSignaturePath As String, gerenteSignaturePath As String, comprasSignaturePath As String, partidasList As List(Of Dictionary(Of String, String)), solicitanteNombre As String, gerenteNombre As String, comprasNombre As String, estatus As Integer, Optional CreadorNombre As String = "", Optional CreadorSignaturePath As String = "", Optional idsRequi As HashSet(Of String) = Nothing, Optional observacionesIdRequi As Dictionary(Of String, String) = Nothing, Optional segmentosIdRequi As Dictionary(Of String, String) = Nothing)
        Me.Folio = folio
        Me.Estatus = estatus
        Me.SegmentoNegocio = segmentoNegocio
        Me.DateAuth = dateAuth
        Me.UnidadNegocio = unidadNegocio
        Me.partidasList = partidasList
        Me.Observation = observation
        Me.SolicitanteSignaturePath = solicitanteSignaturePath
        Me.GerenteSignaturePath = gerenteSignaturePath
        Me.ComprasSignaturePath = comprasSignaturePath
        Me.CreadorSignaturePath = CreadorSignaturePath
        Me.SolicitanteNombre = solicitanteNombre
        Me.GerenteNombre = gerenteNombre
        Me.ComprasNombre = comprasNombre
        Me.CreadorNombre = CreadorNombre
        Me.IdsRequi = idsRequi
        Me.observacionesIdRequi = observacionesIdRequi
        Me.segmentosIdRequi = segmentosIdRequi

    End Sub

    ''' <summary>
    ''' Renders several requisitions as one list. The header lists every id and distinct segment
    ''' from segmentosIdRequi, the item table adds FOLIO and SEGMENTO columns, and observations come
    ''' one block per requisition from observacionesIdRequi instead of from the single Observation
    ''' field.
    ''' </summary>
    Public Sub CreateListaCompraPdf(filePath As String)
        Dim writer As PdfWriter = Nothing
        Try
            ' Creating the writer creates or overwrites filePath at once. It is declared outside
            ' the Try so the Catch can close it and release the file handle if a later step
            ' throws.
            writer = New PdfWriter(filePath)
            Dim pdf As New PdfDocument(writer)
            Dim document As New Document(pdf)
            ' These are the standard PDF base fonts, so no font file is read from disk.
            Dim fontBold As PdfFont = PdfFontFactory.CreateFont("Helvetica-Bold")
            Dim fontRegular As PdfFont = PdfFontFactory.CreateFont("Helvetica")

            ' Define colors
            Dim lightBlueBackground As New DeviceRgb(135, 198, 200) ' Lighter blue
            Dim darkBlueBackground As New DeviceRgb(95, 158, 160) ' Darker blue
            ' Path to the logo image
            Dim logoPath As String = ConfigurationManager.AppSettings.Get("FilePath") & "/REQUISICIONES/assets/logo requisiciones.png"

            ' Define color for observation background
            Dim observationBackground As New DeviceRgb(224, 224, 224) ' Light grey
            ' Adding the title and logo
            Dim titleTable As Table = New Table(UnitValue.CreatePercentArray(New Single() {4, 1})).UseAllAvailableWidth()
            ' Relative widths 4:1 give the title cell 80% and the logo cell 20% of the page width.
            titleTable.SetBorder(New SolidBorder(0.1))
            ' ToUpper needs UnidadNegocio to be non-null, or the method throws before anything is
            ' added.
            Dim titleParagraph As Paragraph = New Paragraph($"REQUISICIÓN {Me.UnidadNegocio.ToUpper()}").SetFont(fontBold).SetFontSize(14).SetFontColor(ColorConstants.BLACK).SetTextAlignment(TextAlignment.LEFT)
            Dim text As String = $"Av. Principal 100, Colonia Centro, 00000 Ciudad Ejemplo."

            ' An exact, case-sensitive match on this one unit name switches to the alternate
            ' address; any other value keeps the default line.
            If Me.UnidadNegocio = "AGROEXPORT JALISCO" Then
                text = $"Lote 1, Parque Industrial Ejemplo, Ciudad Ejemplo."
            End If
            Dim addressParagraph As Paragraph = New Paragraph(text).SetFont(fontRegular).SetFontSize(10).SetFontColor(ColorConstants.BLACK).SetTextAlignment(TextAlignment.LEFT)
            Dim titleCell As Cell = New Cell().Add(titleParagraph).Add(addressParagraph)
            titleCell.SetBorder(Border.NO_BORDER)
            titleTable.AddCell(titleCell)
            If Not String.IsNullOrEmpty(logoPath) Then
                ' ImageDataFactory.Create reads the file now, so a missing logo throws, and the
                ' Catch closes the writer and rethrows.
                Dim logo As New Image(ImageDataFactory.Create(logoPath))
                logo.SetWidth(50)
                logo.SetAutoScale(True)
                Dim logoCell As New Cell()
                logoCell.Add(logo)
                logoCell.SetBorder(Border.NO_BORDER)
                logoCell.SetTextAlignment(TextAlignment.RIGHT)
                logoCell.SetPaddingTop(5) ' Adjust padding as needed
                titleTable.AddCell(logoCell)
            End If
            document.Add(titleTable)

            ' Add spacing to separate from the Purchase request section
            document.Add(New Paragraph(""))

            ' Add a bold message "Purchase request" at the beginning of the Purchase request section
            Dim purchaseRequestMessage As Paragraph = New Paragraph("REQUISICION").SetFont(fontBold).SetFontSize(12)
            document.Add(purchaseRequestMessage)

            ' Create a table for the main header information
            Dim headerInfoTable As Table = New Table(UnitValue.CreatePercentArray(New Single() {1, 1})).UseAllAvailableWidth().SetMarginBottom(10)

            ' Join the requisition ids (the dictionary's keys)
            Dim concatenatedFoliosIds As String = String.Join(", ", segmentosIdRequi.Keys)

            ' Then, do the same for segments if needed
            Dim uniqueSegmentos As String = String.Join(", ", segmentosIdRequi.Values.Distinct())

            ' Add the joined ids and segments to the file
            Dim segNegocioTexto As String = $"FOLIO REQUISICIÓN: {concatenatedFoliosIds}{vbCrLf}" &
                                            $"SEGMENTO NEGOCIO: {uniqueSegmentos}"

            ' Example: segmentosIdRequi {"101":"A","102":"A","103":"B"} prints "101, 102, 103" and
            ' "A, B". Ids follow the dictionary's enumeration order, and Distinct keeps the first
            ' occurrence of each segment.
            Dim segNegocioParagraph As Paragraph = New Paragraph(segNegocioTexto).SetFont(fontRegular).SetFontSize(10)
            Dim segNegocioCell As Cell = New Cell().Add(segNegocioParagraph)
            segNegocioCell.SetBorder(Border.NO_BORDER)
            headerInfoTable.AddCell(segNegocioCell)

            ' DateAuth is a string and is printed exactly as passed, with no date formatting.
            Dim fechaSolicitudUnidadText As String = $"FECHA SOLICITUD: {Me.DateAuth}" & vbCrLf &
                                                 $"UNIDAD NEGOCIO: {Me.UnidadNegocio}"
            Dim fechaSolicitudUnidadParagraph As Paragraph = New Paragraph(fechaSolicitudUnidadText).SetFont(fontRegular).SetFontSize(10)

            Dim fechaSolicitudUnidadCell As Cell = New Cell().Add(fechaSolicitudUnidadParagraph)
            fechaSolicitudUnidadCell.SetBorder(Border.NO_BORDER)
            headerInfoTable.AddCell(fechaSolicitudUnidadCell)

            document.Add(headerInfoTable)

            ' Add spacing to separate from the table
            document.Add(New Paragraph(" "))

            ' Widths 0.7:2:1:1:2:3 sum to 9.7, so FOLIO gets about 7% and MOTIVO about 31% of the
            ' width. Each partida adds exactly six cells, which keeps one item per row.
            Dim table As New Table(UnitValue.CreatePercentArray(New Single() {0.7, 2, 1, 1, 2, 3}))
            table.UseAllAvailableWidth()
            table.SetMarginBottom(10) ' Set margin bottom to 10
            AddCellToTable(table, "FOLIO", fontBold, darkBlueBackground)
            AddCellToTable(table, "SEGMENTO", fontBold, darkBlueBackground)
            AddCellToTable(table, "CANTIDAD", fontBold, darkBlueBackground)
            AddCellToTable(table, "UNIDAD", fontBold, darkBlueBackground)
            AddCellToTable(table, "ARTÍCULO", fontBold, darkBlueBackground)
            AddCellToTable(table, "MOTIVO", fontBold, darkBlueBackground)

            ' Populate table with partidas
            For Each partida As Dictionary(Of String, String) In partidasList
                ' The dictionary indexer throws KeyNotFoundException if any of the six keys is
                ' missing, which aborts the whole document.
                AddCellToTable(table, partida("Id_Requi"), fontRegular)
                AddCellToTable(table, partida("Segmento"), fontRegular)
                AddCellToTable(table, partida("Quantity"), fontRegular)
                AddCellToTable(table, partida("UnidadMedida"), fontRegular)
                AddCellToTable(table, partida("ProductName"), fontRegular)
                AddCellToTable(table, partida("Motive"), fontRegular)
            Next

            document.Add(table)

            ' Go through each record
            For Each entry As KeyValuePair(Of String, String) In observacionesIdRequi
                ' Key and Value are swapped relative to the variable names one might expect: the
                ' heading shows the id (Value) and the body shows the text (Key).
                Dim observationText As String = entry.Key
                Dim idRequi As String = entry.Value

                ' Create table with 1 column
                Dim tableid As New Table(1)
                tableid.UseAllAvailableWidth()

                ' Observation cell and table
                Dim observationCell As New Cell()
                observationCell.Add(New Paragraph("Observation - Requi.: " & idRequi))
                observationCell.SetBackgroundColor(observationBackground)
                observationCell.SetFont(fontBold)
                observationCell.SetPadding(2)
                tableid.AddCell(observationCell)

                Dim observationDetailCell As New Cell()
                observationDetailCell.Add(New Paragraph(observationText))
                observationDetailCell.SetPadding(5)
                observationDetailCell.SetFontSize(10)
                tableid.AddCell(observationDetailCell)

                ' Add the table to the document
                document.Add(tableid)
            Next

            ' Add spacing to separate signature cells
            document.Add(New Paragraph(" "))

            ' Create a table for signature cells
            Dim signatureTable As New Table(UnitValue.CreatePercentArray(New Single() {1, 1, 1}))
            signatureTable.UseAllAvailableWidth()

            Dim label = "SOLICITANTE"
            ' When unidadNegocioUsuario equals 4, the first signer is labelled AUTORIZÓ and the
            ' creator gets a separate SOLICITANTE block further down.
            If unidadNegocioUsuario = 4 Then
                label = "AUTORIZÓ"
            End If

            ' The solicitante cell is always added first; the other two are conditional.
            AddSignatureCell(signatureTable, label, Me.SolicitanteNombre, ConfigurationManager.AppSettings.Get("FilePath") & Me.SolicitanteSignaturePath)

            ' The manager signature appears only from status 3 upward. With Estatus 2, only the
            ' solicitante cell and, if present, the compras cell are added, and they fill the row
            ' left to right.
            If Me.Estatus >= 3 Then
                AddSignatureCell(signatureTable, "AUTORIZÓ", Me.GerenteNombre, ConfigurationManager.AppSettings.Get("FilePath") & Me.GerenteSignaturePath)
            End If
            ' The compras block depends on whether a signature path was stored, not on the status.
            If (Not String.IsNullOrWhiteSpace(Me.ComprasSignaturePath)) Then
                AddSignatureCell(signatureTable, "COMPRAS", Me.ComprasNombre, ConfigurationManager.AppSettings.Get("FilePath") & Me.ComprasSignaturePath)
            End If

            document.Add(signatureTable)

            If unidadNegocioUsuario = 4 Then
                ' A separate one-column table, a third of the page wide and centred, places the
                ' creator's signature below the main row.
                Dim CreatorTable As New Table(UnitValue.CreatePercentArray(New Single() {1}))
                CreatorTable.SetWidth(UnitValue.CreatePercentValue(33.33F)) ' Set width to 33% (approximately 1/3 of the page width)
                CreatorTable.SetHorizontalAlignment(HorizontalAlignment.CENTER) ' Center the table horizontally
                CreatorTable.SetMarginTop(10)
                AddSignatureCell(CreatorTable, "SOLICITANTE", Me.CreadorNombre, ConfigurationManager.AppSettings.Get("FilePath") & Me.CreadorSignaturePath)
                ' Add creator table to document
                document.Add(CreatorTable)
            End If

            ' Close flushes the Document, PdfDocument and writer so the file is complete.
            ' Process.Start must come after it, so the viewer opens a finished file rather than a
            ' partial one.
            document.Close()
            Process.Start(filePath)
        Catch ex As Exception
            ' Only the writer is closed because the layout may be half built. The bare Throw
            ' rethrows the original exception with its stack trace.
            If writer IsNot Nothing Then writer.Close()
            Throw
        End Try
    End Sub



    ''' <summary>
    ''' Renders one requisition: the header comes from Folio and SegmentoNegocio, the item table has
    ''' four columns, and there is a single observation block from Observation. The title, logo and
    ''' signature sections match CreateListaCompraPdf step for step, so layout changes usually
    ''' belong in both methods.
    ''' </summary>
    Public Sub CreatePdf(filePath As String)
        Dim writer As PdfWriter = Nothing
        Try
            writer = New PdfWriter(filePath)
            Dim pdf As New PdfDocument(writer)
            Dim document As New Document(pdf)
            Dim fontBold As PdfFont = PdfFontFactory.CreateFont("Helvetica-Bold")
            Dim fontRegular As PdfFont = PdfFontFactory.CreateFont("Helvetica")

            ' Define colors
            Dim lightBlueBackground As New DeviceRgb(135, 198, 200) ' Lighter blue
            Dim darkBlueBackground As New DeviceRgb(95, 158, 160) ' Darker blue
            ' Path to the logo image
            Dim logoPath As String = ConfigurationManager.AppSettings.Get("FilePath") & "/REQUISICIONES/assets/logo requisiciones.png"

            ' Define color for observation background
            Dim observationBackground As New DeviceRgb(224, 224, 224) ' Light grey
            ' Adding the title and logo
            Dim titleTable As Table = New Table(UnitValue.CreatePercentArray(New Single() {4, 1})).UseAllAvailableWidth()
            ' Relative widths 4:1 split the title and logo cells 80% to 20%, as in the list
            ' version.
            titleTable.SetBorder(New SolidBorder(0.1))
            Dim titleParagraph As Paragraph = New Paragraph($"REQUISICIÓN {Me.UnidadNegocio.ToUpper()}").SetFont(fontBold).SetFontSize(14).SetFontColor(ColorConstants.BLACK).SetTextAlignment(TextAlignment.LEFT)
            Dim text As String = $"Av. Principal 100, Colonia Centro, 00000 Ciudad Ejemplo."

            ' The same exact-match address switch as in CreateListaCompraPdf.
            If Me.UnidadNegocio = "AGROEXPORT JALISCO" Then
                text = $"Lote 1, Parque Industrial Ejemplo, Ciudad Ejemplo."
            End If
            Dim addressParagraph As Paragraph = New Paragraph(text).SetFont(fontRegular).SetFontSize(10).SetFontColor(ColorConstants.BLACK).SetTextAlignment(TextAlignment.LEFT)
            Dim titleCell As Cell = New Cell().Add(titleParagraph).Add(addressParagraph)
            titleCell.SetBorder(Border.NO_BORDER)
            titleTable.AddCell(titleCell)
            If Not String.IsNullOrEmpty(logoPath) Then
                ' A missing logo throws here and ends the method through the Catch.
                Dim logo As New Image(ImageDataFactory.Create(logoPath))
                logo.SetWidth(50)
                logo.SetAutoScale(True)
                Dim logoCell As New Cell()
                logoCell.Add(logo)
                logoCell.SetBorder(Border.NO_BORDER)
                logoCell.SetTextAlignment(TextAlignment.RIGHT)
                logoCell.SetPaddingTop(5) ' Adjust padding as needed
                titleTable.AddCell(logoCell)
            End If
            document.Add(titleTable)

            ' Add spacing to separate from the Purchase request section
            document.Add(New Paragraph(""))

            ' Add a bold message "Purchase request" at the beginning of the Purchase request section
            Dim purchaseRequestMessage As Paragraph = New Paragraph("REQUISICION").SetFont(fontBold).SetFontSize(12)
            document.Add(purchaseRequestMessage)

            ' Create a table for the main header information
            Dim headerInfoTable As Table = New Table(UnitValue.CreatePercentArray(New Single() {1, 1})).UseAllAvailableWidth().SetMarginBottom(10)


            ' Folio and SegmentoNegocio are single values from the constructor; segmentosIdRequi
            ' is not consulted.
            Dim segNegocioParagraph As Paragraph = New Paragraph($"FOLIO REQUISICIÓN: {Me.Folio}" & vbCrLf & $"SEGMENTO NEGOCIO:{Me.SegmentoNegocio}").SetFont(fontRegular).SetFontSize(10)
            Dim segNegocioCell As Cell = New Cell().Add(segNegocioParagraph)
            segNegocioCell.SetBorder(Border.NO_BORDER)
            headerInfoTable.AddCell(segNegocioCell)

            Dim fechaSolicitudUnidadParagraph As Paragraph = New Paragraph($"FECHA SOLICITUD: {Me.DateAuth}" & vbCrLf & $"UNIDAD NEGOCIO: {Me.UnidadNegocio}").SetFont(fontRegular).SetFontSize(10)
            Dim fechaSolicitudUnidadCell As Cell = New Cell().Add(fechaSolicitudUnidadParagraph)
            fechaSolicitudUnidadCell.SetBorder(Border.NO_BORDER)
            headerInfoTable.AddCell(fechaSolicitudUnidadCell)

            document.Add(headerInfoTable)

            ' Add spacing to separate from the table
            document.Add(New Paragraph(" "))

            ' Add the table headers and data
            Dim table As New Table(UnitValue.CreatePercentArray(New Single() {1, 1, 2, 4}))
            ' Widths 1:1:2:4 sum to 8, giving CANTIDAD and UNIDAD 12.5% each, ARTÍCULO 25% and
            ' MOTIVO 50%. Each partida adds four cells, one row.
            table.UseAllAvailableWidth()
            table.SetMarginBottom(10) ' Set margin bottom to 10
            AddCellToTable(table, "CANTIDAD", fontBold, darkBlueBackground)
            AddCellToTable(table, "UNIDAD", fontBold, darkBlueBackground)
            AddCellToTable(table, "ARTÍCULO", fontBold, darkBlueBackground)
            AddCellToTable(table, "MOTIVO", fontBold, darkBlueBackground)

            ' Populate table with partidas
            For Each partida As Dictionary(Of String, String) In partidasList
                ' Only four keys are read here, so partidas without Id_Requi or Segmento work in
                ' this method.
                AddCellToTable(table, partida("Quantity"), fontRegular)
                AddCellToTable(table, partida("UnidadMedida"), fontRegular)
                AddCellToTable(table, partida("ProductName"), fontRegular)
                AddCellToTable(table, partida("Motive"), fontRegular)
            Next

            document.Add(table)

            ' Create table for Observation section with 1 column
            Dim tableObservacion As New Table(1)
            tableObservacion.UseAllAvailableWidth()

            ' Observation cell and table
            Dim observationCell As New Cell()
            ' This block is always added, so an empty observation still prints the grey heading
            ' over an empty cell.
            observationCell.Add(New Paragraph("Observation"))
            observationCell.SetBackgroundColor(observationBackground)
            observationCell.SetFont(fontBold)
            observationCell.SetPadding(2)
            tableObservacion.AddCell(observationCell)

            Dim observationDetailCell As New Cell()
            observationDetailCell.Add(New Paragraph(Observation))
            observationDetailCell.SetPadding(5)
            observationDetailCell.SetFontSize(10)
            tableObservacion.AddCell(observationDetailCell)

            ' Agregar texto de observación
            document.Add(tableObservacion)
            ' Add spacing to separate signature cells
            document.Add(New Paragraph(" "))

            ' Create a table for signature cells
            Dim signatureTable As New Table(UnitValue.CreatePercentArray(New Single() {1, 1, 1}))
            signatureTable.UseAllAvailableWidth()

            Dim label = "SOLICITANTE"
            ' Same rule as the list version: when unidadNegocioUsuario equals 4, the solicitante
            ' becomes AUTORIZÓ and the creator is shown separately.
            If unidadNegocioUsuario = 4 Then
                label = "AUTORIZÓ"
            End If

            AddSignatureCell(signatureTable, label, Me.SolicitanteNombre, ConfigurationManager.AppSettings.Get("FilePath") & Me.SolicitanteSignaturePath)

            ' The manager signature is added only when Estatus is 3 or higher; the remaining cells
            ' shift left.
            If Me.Estatus >= 3 Then
                AddSignatureCell(signatureTable, "AUTORIZÓ", Me.GerenteNombre, ConfigurationManager.AppSettings.Get("FilePath") & Me.GerenteSignaturePath)
            End If
            If (Not String.IsNullOrWhiteSpace(Me.ComprasSignaturePath)) Then
                AddSignatureCell(signatureTable, "COMPRAS", Me.ComprasNombre, ConfigurationManager.AppSettings.Get("FilePath") & Me.ComprasSignaturePath)
            End If

            document.Add(signatureTable)

            ' Adds the creator's centred, third-width signature table under the main row.
            If unidadNegocioUsuario = 4 Then
                Dim CreatorTable As New Table(UnitValue.CreatePercentArray(New Single() {1}))
                CreatorTable.SetWidth(UnitValue.CreatePercentValue(33.33F)) ' Set width to 33% (approximately 1/3 of the page width)
                CreatorTable.SetHorizontalAlignment(HorizontalAlignment.CENTER) ' Center the table horizontally
                CreatorTable.SetMarginTop(10)
                AddSignatureCell(CreatorTable, "SOLICITANTE", Me.CreadorNombre, ConfigurationManager.AppSettings.Get("FilePath") & Me.CreadorSignaturePath)
                ' Add creator table to document
                document.Add(CreatorTable)
            End If

            ' The document must be closed and flushed before Process.Start opens the file.
            document.Close()
            Process.Start(filePath)
        Catch ex As Exception
            ' Releases the file handle and rethrows unchanged.
            If writer IsNot Nothing Then writer.Close()
            Throw
        End Try
    End Sub


    ''' <summary>
    ''' Builds one grid cell with centred 9-point text and 5-point padding. Header calls pass a
    ''' background colour, while data calls omit it and keep the default. Cells fill the table row
    ''' by row, so callers must add one cell per column for every row.
    ''' </summary>
    Private Sub AddCellToTable(table As Table, text As String, font As PdfFont, Optional backgroundColor As DeviceRgb = Nothing)
        Dim cell As New Cell()
        cell.Add(New Paragraph(text).SetFont(font).SetFontSize(9))
        cell.SetTextAlignment(TextAlignment.CENTER)
        cell.SetPadding(5)
        If backgroundColor IsNot Nothing Then
            cell.SetBackgroundColor(backgroundColor)
        End If
        table.AddCell(cell)
    End Sub


    ''' <summary>
    ''' Stacks an optional signature image, the bold label, an underscore line and the name in one
    ''' centred, borderless cell. The image is set to 100 by 50 points whatever its own aspect
    ''' ratio.
    ''' </summary>
    Private Sub AddSignatureCell(table As Table, label As String, name As String, imagePath As String)
        Dim cell As New Cell()
        cell.SetBorder(Border.NO_BORDER)
        cell.SetTextAlignment(TextAlignment.CENTER)

        ' The image is skipped for an empty path or one that is only the FilePath folder, as
        ' happens when the stored signature path is blank. Any other file that cannot be loaded
        ' throws here and ends the document in the caller.
        If Not String.IsNullOrWhiteSpace(imagePath) AndAlso Not String.Equals(imagePath.TrimEnd(), ConfigurationManager.AppSettings.Get("FilePath")) Then
            ' Any other path that cannot be read throws here.
            Dim signature As New Image(ImageDataFactory.Create(imagePath))
            signature.SetHeight(50)
            signature.SetWidth(100)
            signature.SetHorizontalAlignment(HorizontalAlignment.CENTER)
            cell.Add(signature)

        End If
        ' The label, line and name are added even when no image was, so every signer's text layout
        ' matches.
        cell.Add(New Paragraph(label).SetFontSize(9).SetBold())
        cell.Add(New Paragraph("__________________").SetFontSize(9))
        cell.Add(New Paragraph(name).SetFontSize(9))

        table.AddCell(cell)
    End Sub
End Class
