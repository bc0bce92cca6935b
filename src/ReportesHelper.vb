' Builds a requisition PDF with iText and drafts a purchase-order email in Outlook for a purchase
' list. PDFRequi_Helper is compiled only when BUILD_SECOND_PDFREQUI_HELPER is defined. Its
' constructor captures header data, item rows, signer names and signature paths, and CreatePdf
' lays these out as header, data, item, observation and signature tables, then opens the finished
' file. ReportesHelper.AgregarOrdenCompra asks whether to attach Excel files and reads the order,
' its products and its providers through DbManager. It can have ExcelHelper generate the files,
' then shows an unsent mail whose body is an HTML table of the order rows. Errors raised while
' building the PDF or the mail are reported in message boxes.
Imports System.IO
Imports System.Security.Cryptography
Imports iText.IO.Image
Imports iText.Kernel
Imports iText.Kernel.Pdf
Imports iText.Kernel.Pdf.Canvas.Parser
Imports iText.Kernel.Pdf.Canvas.Parser.Listener
Imports iText.Kernel.Font
Imports iText.Kernel.Colors
Imports System.Configuration
Imports iText.Layout
Imports iText.Layout.Element
Imports iText.Layout.Properties
Imports iText.Layout.Borders
Imports System.Linq
Imports System.Drawing.Printing
Imports REQUISICIONES.ExcelHelper

' A second copy of PDFRequi_Helper (PDFRequi_Helper.vb holds the one that is built).
#If BUILD_SECOND_PDFREQUI_HELPER Then
''' <summary>
''' Holds one requisition's data, filled once by the constructor, and renders it with CreatePdf; the
''' private helpers add uniformly styled cells to iText tables.
''' </summary>
Public Class PDFRequi_Helper
    Private Folio As String
    Private Estatus As Integer
    Private SegmentoNegocio As String
    Private DateAuth As String
    Private UnidadNegocio As String
    Private Observation As String
    Private partidasList As New List(Of Dictionary(Of String, String))
    Private SolicitanteNombre As String
    Private GerenteNombre As String
    Private ComprasNombre As String
    Private CreadorNombre As String
    Private SolicitanteSignaturePath As String
    Private GerenteSignaturePath As String
    Private ComprasSignaturePath As String
    Private CreadorSignaturePath As String

    ''' <summary>
    ''' Only stores its arguments; nothing is checked here. Each dictionary in partidasList must
    ''' have the keys Quantity, UnidadMedida, ProductName and Motive, because CreatePdf reads them
    ''' with the indexer. Signature paths are appended straight after the FilePath setting with no
    ''' separator, so one of the two must supply the slash.
    ''' </summary>
    Public Sub New(folio As String, segmentoNegocio As String, dateAuth As String, unidadNegocio As String, observation As String, solicitanteSignaturePath As String, gerenteSignaturePath As String, comprasSignaturePath As String, partidasList As List(Of Dictionary(Of String, String)), solicitanteNombre As String, gerenteNombre As String, comprasNombre As String, estatus As Integer, Optional CreadorNombre As String = "", Optional CreadorSignaturePath As String = "")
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

    End Sub

    ''' <summary>
    ''' Writes the PDF to filePath in a fixed order: header, data, items, observation, signatures,
    ''' then an optional creator signature. It opens the file with its default program. Any
    ''' exception, such as an unreadable image or a missing item key, is shown in a message box and
    ''' the file is not opened.
    ''' </summary>
    Public Sub CreatePdf(filePath As String)

        ' Declared outside the Try so the Catch can close the writer and release the file handle
        ' when layout fails partway.
        Dim writer As PdfWriter = Nothing
        Try
            ' Crear el escritor y el documento PDF
            writer = New PdfWriter(filePath)
            Dim pdf As New PdfDocument(writer)
            Dim document As New Document(pdf)

            ' Definir fuentes y colores
            Dim fontBold As PdfFont = PdfFontFactory.CreateFont("Helvetica-Bold")
            Dim font As PdfFont = PdfFontFactory.CreateFont("Helvetica")
            Dim headerColor As New DeviceRgb(135, 198, 200)
            Dim tableHeaderColor As New DeviceRgb(95, 158, 160)
            ' The logo is read from disk under the FilePath setting; ImageDataFactory.Create
            ' throws if the file is absent, which ends the whole PDF in the Catch.
            Dim logoPath As String = ConfigurationManager.AppSettings("FilePath") & "/REQUISICIONES/assets/logo requisiciones.png"

            ' Define un color de relleno claro para la fila de la etiqueta
            Dim headerBackgroundColor As New DeviceRgb(224, 224, 224) ' Gris claro

            ' Tabla de encabezado con título y logotipo
            Dim headerTable As New Table(UnitValue.CreatePercentArray(New Single() {4, 1}))
            ' Relative widths 4 and 1 give the title cell 80% and the logo cell 20% of the page
            ' width.
            headerTable.UseAllAvailableWidth()
            headerTable.SetBorder(New SolidBorder(0.1))

            ' Título y subtítulo en la parte izquierda
            Dim title As New Paragraph($"REQUISICIÓN {Me.UnidadNegocio.ToUpper()}")
            title.SetFont(fontBold).SetFontSize(14).SetFontColor(ColorConstants.BLACK).SetTextAlignment(TextAlignment.LEFT)
            Dim subtitleDireccion As String = "Av. Ejemplo 100, Colonia Centro, 00000 Ciudad Ejemplo."
            ' Exact, case-sensitive match on the business unit; any other value keeps the default
            ' address line.
            If Me.UnidadNegocio = "AGROEXPORT JALISCO" Then
                subtitleDireccion = "Lote # 1, Av. Muestra, Parque Industrial. Ciudad Muestra."
            End If
            Dim subtitle As New Paragraph(subtitleDireccion)
            subtitle.SetFont(font).SetFontSize(10).SetFontColor(ColorConstants.BLACK).SetTextAlignment(TextAlignment.LEFT)

            ' Crear la celda para el título y el subtítulo
            Dim titleCell As New Cell()
            titleCell.Add(title).Add(subtitle)
            titleCell.SetBorder(Border.NO_BORDER) ' Sin borde para la celda

            ' Añadir la celda al encabezado
            headerTable.AddCell(titleCell)

            ' Logotipo en la parte derecha
            If Not String.IsNullOrEmpty(logoPath) Then
                Dim logo As New iText.Layout.Element.Image(ImageDataFactory.Create(logoPath))
                logo.SetWidth(50)
                logo.SetAutoScale(True)
                Dim logoCell As New Cell()
                logoCell.Add(logo)
                logoCell.SetBorder(Border.NO_BORDER) ' Sin borde para la celda
                logoCell.SetTextAlignment(TextAlignment.RIGHT) ' Alineación horizontal a la derecha
                logoCell.SetPaddingTop(5)
                headerTable.AddCell(logoCell)
            End If

            ' Añadir la tabla al documento
            document.Add(headerTable)

            ' Añadir un spacer
            document.Add(New Paragraph(""))

            ' Añadir texto "REQUISICION"
            Dim requisicionText As New Paragraph("REQUISICION")
            requisicionText.SetFont(fontBold)
            requisicionText.SetFontSize(12)
            document.Add(requisicionText)

            ' Añadir los datos
            Dim dataTable As New Table(UnitValue.CreatePercentArray(New Single() {1, 1}))
            ' Two equal columns, so folio/segment sits on the left half and date/unit on the right
            ' half.
            dataTable.UseAllAvailableWidth()
            dataTable.SetMarginBottom(10)

            Dim folioNegocioParagraph As New Paragraph($"FOLIO REQUISICIÓN: {Me.Folio}" & vbCrLf &
                                      $"SEGMENTO NEGOCIO:{Me.SegmentoNegocio}")
            folioNegocioParagraph.SetFont(font).SetFontSize(10)
            Dim folioNegocioCell As New Cell()
            folioNegocioCell.Add(folioNegocioParagraph)
            folioNegocioCell.SetBorder(Border.NO_BORDER) ' Sin borde para la celda
            dataTable.AddCell(folioNegocioCell)

            Dim fechaUnidadParagraph As New Paragraph($"FECHA SOLICITUD: {Me.DateAuth}" & vbCrLf &
                                          $"UNIDAD NEGOCIO: {Me.UnidadNegocio}")
            fechaUnidadParagraph.SetFont(font).SetFontSize(10)
            Dim fechaUnidadCell As New Cell()
            fechaUnidadCell.Add(fechaUnidadParagraph)
            fechaUnidadCell.SetBorder(Border.NO_BORDER) ' Sin borde para la celda
            dataTable.AddCell(fechaUnidadCell)

            document.Add(dataTable)
            ' Añadir un spacer
            document.Add(New Paragraph(" "))


            ' Añadir la tabla de productos
            Dim productTable As New Table(UnitValue.CreatePercentArray(New Single() {1, 1, 2, 4}))
            ' Relative widths 1, 1, 2 and 4 split the row as 12.5%, 12.5%, 25% and 50%, which
            ' gives the reason text the widest column.
            productTable.UseAllAvailableWidth()
            productTable.SetMarginBottom(10)
            AddCellToTable(productTable, "CANTIDAD", fontBold, tableHeaderColor)
            AddCellToTable(productTable, "UNIDAD", fontBold, tableHeaderColor)
            AddCellToTable(productTable, "ARTÍCULO", fontBold, tableHeaderColor)
            AddCellToTable(productTable, "MOTIVO", fontBold, tableHeaderColor)

            ' Adds four cells per item, which fills exactly one row of the four-column table. An
            ' empty list leaves only the header row. A dictionary lacking any of the four keys
            ' throws KeyNotFoundException.
            For Each partida In partidasList
                AddCellToTable(productTable, partida("Quantity"), font)
                AddCellToTable(productTable, partida("UnidadMedida"), font)
                AddCellToTable(productTable, partida("ProductName"), font)
                AddCellToTable(productTable, partida("Motive"), font)
            Next

            document.Add(productTable)

            ' Añadir observaciones
            Dim observationTable As New Table(1)
            ' Single-column table: a grey label row above one cell that holds the observation
            ' text.
            observationTable.UseAllAvailableWidth()
            Dim observationHeaderCell As New Cell()
            observationHeaderCell.Add(New Paragraph("Observation"))
            observationHeaderCell.SetBackgroundColor(headerBackgroundColor)
            observationHeaderCell.SetFont(fontBold)
            observationHeaderCell.SetPadding(2)
            observationTable.AddCell(observationHeaderCell)

            Dim observationCell As New Cell()
            observationCell.Add(New Paragraph(Me.Observation))
            observationCell.SetPadding(5)
            observationCell.SetFontSize(10)
            observationTable.AddCell(observationCell)
            document.Add(observationTable)
            document.Add(New Paragraph(" "))

            ' Añadir firmas
            Dim signatureTable As New Table(UnitValue.CreatePercentArray(New Single() {1, 1, 1}))
            ' Three equal columns filled left to right. Signatures left out do not reserve space,
            ' so with Estatus 2 and no purchasing path only the first cell appears at the far
            ' left.
            signatureTable.UseAllAvailableWidth()
            Dim leyendaSolicitante As String = "SOLICITANTE"
            ' When unidadNegocioUsuario is 4, the first cell is labelled as the approver, and the
            ' creator's signature is added below as the requester.
            If unidadNegocioUsuario = 4 Then
                leyendaSolicitante = "AUTORIZÓ"
            End If
            ' The requester cell is always added; an empty path only drops the image, so the
            ' label, line and name still print.
            AddSignatureCell(signatureTable, leyendaSolicitante, SolicitanteNombre, If(String.IsNullOrWhiteSpace(SolicitanteSignaturePath), "", ConfigurationManager.AppSettings("FilePath") + SolicitanteSignaturePath))
            ' The manager cell appears only from status 3 upward; for example, status 3 prints it
            ' and status 2 does not.
            If Estatus >= 3 Then
                AddSignatureCell(signatureTable, "AUTORIZÓ", GerenteNombre, If(String.IsNullOrWhiteSpace(GerenteSignaturePath), "", ConfigurationManager.AppSettings("FilePath") + GerenteSignaturePath))
            End If
            ' The purchasing cell depends only on a signature path being present, not on the
            ' status.
            If Not String.IsNullOrWhiteSpace(ComprasSignaturePath) Then AddSignatureCell(signatureTable, "COMPRAS", ComprasNombre, ConfigurationManager.AppSettings("FilePath") + ComprasSignaturePath)

            document.Add(signatureTable)

            If unidadNegocioUsuario = 4 Then
                'creo otra tabla de firmas y pongo como solicitante al creador CreadorNombre 
                Dim signatureCreador As New Table(UnitValue.CreatePercentArray(New Single() {1}))
                ' A third of the page matches one column of the signature table above, so the
                ' centred creator cell has the same width as the others.
                signatureCreador.SetWidth(UnitValue.CreatePercentValue(33.33F)) ' Set the width of the table to 33% of the page width
                signatureCreador.SetHorizontalAlignment(iText.Layout.Properties.HorizontalAlignment.CENTER) ' Center the table horizontally
                signatureCreador.SetMarginTop(10)

                AddSignatureCell(signatureCreador, "SOLICITANTE", CreadorNombre, If(String.IsNullOrWhiteSpace(CreadorSignaturePath), "", ConfigurationManager.AppSettings("FilePath") + CreadorSignaturePath))

                document.Add(signatureCreador)
            End If


            ' Cerrar el documento
            document.Close()

            ' Abrir el documento PDF para verificar su contenido
            Process.Start(filePath)
        Catch ex As Exception
            ' Closing the writer here frees the output file when document.Close was never reached.
            If writer IsNot Nothing Then writer.Close()
            MessageBox.Show($"Error al generar PDF: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Adds a centred 9-point cell with 5 points of padding. The background is set only when a
    ''' colour is passed, which is what marks the header row apart from the data rows.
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
    ''' Stacks an optional 100×50 signature image, the bold label, an underline and the name in one
    ''' borderless centred cell. An empty imagePath skips the image; a non-empty but unreadable one
    ''' throws to CreatePdf's Catch.
    ''' </summary>
    Private Sub AddSignatureCell(table As Table, label As String, name As String, imagePath As String)
        Dim cell As New Cell()
        cell.SetBorder(Border.NO_BORDER)
        cell.SetTextAlignment(TextAlignment.CENTER)
        If Not String.IsNullOrEmpty(imagePath) Then
            Dim signatureImage As iText.Layout.Element.Image = New iText.Layout.Element.Image(ImageDataFactory.Create(imagePath))
            signatureImage.SetHeight(50)
            signatureImage.SetWidth(100)
            signatureImage.SetHorizontalAlignment(iText.Layout.Properties.HorizontalAlignment.CENTER)
            cell.Add(signatureImage)
        End If
        cell.Add(New Paragraph(label).SetFontSize(9).SetBold())
        cell.Add(New Paragraph("__________________").SetFontSize(9))
        cell.Add(New Paragraph(name).SetFontSize(9))
        table.AddCell(cell)
    End Sub
End Class
#End If
''' <summary>
''' Composes purchase-order emails from database data for the user to review and send from Outlook.
''' </summary>
Public Class ReportesHelper
    ''' <summary>
    ''' IId_ListaCompra keys all three DbManager queries, so the order rows, products and providers
    ''' all describe the same purchase list.
    ''' </summary>
    Sub AgregarOrdenCompra(ByVal IId_ListaCompra As Integer)
        ' The value -1 lasts only until the dialog is answered; afterwards it is 1 for Yes and 0
        ' for No or a closed dialog.
        Dim AgregarExcel As Integer = -1

        Dim result As DialogResult = MessageBox.Show("¿Deseas adjuntar Excel de Orden De Compra?", "Pregunta", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

        ' Verifica la respuesta del usuario
        If result = DialogResult.Yes Then
            ' El usuario quiere adjuntar el archivo Excel
            AgregarExcel = 1
        Else
            ' El usuario no quiere adjuntar el archivo Excel
            AgregarExcel = 0
        End If
        Dim db As New DbManager()
        Dim ordenCompra As DataTable
        Dim productsInListaCompra As DataTable
        ' Products are only needed for the Excel files, so they are queried only on Yes; otherwise
        ' the variable stays Nothing and is never read.
        If AgregarExcel = 1 Then
            productsInListaCompra = db.GetProductsByList(IId_ListaCompra)
        End If

        ordenCompra = db.GetOrdenCompra(IId_ListaCompra)
        ' Queried even when no Excel is wanted, because the provider name is required for the
        ' subject and the early exit below.
        Dim providersbyListaCompra As DataTable = db.GetProviderByList(IId_ListaCompra)


        'Validar si existe proveedor para lista de compras
        'Finalmento enviar lista de compras
        If ordenCompra.Rows.Count > 0 Then
            Dim subject As String = ""
            Dim body As String = ""

            Try
                Dim outlookApp As Object
                Dim mailItem As Object
                ' Late-bound COM starts or attaches to Outlook; if Outlook is unavailable the
                ' exception lands in the outer Catch and no mail is shown.
                outlookApp = CreateObject("Outlook.Application")
                ' In Outlook's object model item type 0 is a mail item, which is what provides To,
                ' Subject, HTMLBody and Attachments below.
                mailItem = outlookApp.CreateItem(0)
                ' Unit, folio and requisition number come from the first order row only; these are
                ' taken as shared by every row of the list.
                Dim unidadNegocio As String = ordenCompra.Rows(0)("UNIDAD DE NEGOCIO").ToString()
                Dim folio As String = ordenCompra.Rows(0)("FOLIO / OC2").ToString()
                Dim requi As String = ordenCompra.Rows(0)("FOLIO / REQUI").ToString()
                Dim proveedor As String = String.Empty
                ' Uses the first provider row, and only when a ProviderName column exists;
                ' otherwise proveedor stays empty and the method stops below.
                If (providersbyListaCompra IsNot Nothing AndAlso providersbyListaCompra.Rows.Count > 0) Then
                    If providersbyListaCompra.Columns.Contains("ProviderName") Then
                        proveedor = providersbyListaCompra.Rows(0)("ProviderName").ToString()
                    End If
                End If

                ' A missing provider aborts before any Excel or mail body is built, so nothing is
                ' displayed.
                If proveedor = "" Then
                    MessageBox.Show("Falta asignar un proveedor a la lista de compras")
                    Return
                End If

                Dim rutaOrden As String = ""
                Dim rutaRequisicion As String = ""
                If AgregarExcel = 1 Then
                    Try
                        ' Item1 is the order file path, Item2 the requisition file path, Item3 the
                        ' success flag and Item4 the error text. For unit X, provider P and folio
                        ' 10 the base name is "OC X-P_10".
                        Dim successGenerarOrden As ValueTuple(Of String, String, Boolean, String) = ExcelHelper.GenerarOrdenCompra(providersbyListaCompra, productsInListaCompra, $"OC {unidadNegocio}-{proveedor}_{folio}", folio)
                        Dim esOrdenGenerada As Boolean = successGenerarOrden.Item3
                        If (esOrdenGenerada) Then
                            rutaOrden = successGenerarOrden.Item1
                            rutaRequisicion = successGenerarOrden.Item2
                        Else
                            MessageBox.Show($"Error Inesperado al intentar generar Excel: {successGenerarOrden.Item4}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            rutaOrden = ""
                            ' Resetting both values means the mail is still drafted, but without
                            ' attachments.
                            AgregarExcel = 0
                        End If
                    Catch ex As Exception
                        ' If generation throws, rutaOrden keeps its empty value, so the mail is
                        ' drafted without attachments.
                        MessageBox.Show($"Error Inesperado: {ex.Message}", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try
                End If


                ' Header row with nine columns; the cells appended per row in the loop must keep
                ' this same order.
                Dim EmailBody As String = $"<table style='border-collapse: collapse; font-family: Arial, sans-serif; font-size: 12px;'><tr style='background-color: #eee;'><th style='border: 1px solid #ccc; padding: 5px;'>UNIDAD DE NEGOCIO</th><th style='border: 1px solid #ccc; padding: 5px;'>FOLIO / OC2</th><th style='border: 1px solid #ccc; padding: 5px;'>REQUI</th><th style='border: 1px solid #ccc; padding: 5px;'>DEPARTAMENTO</th><th style='border: 1px solid #ccc; padding: 5px;'>FECHA REQUISICIÓN</th><th style='border: 1px solid #ccc; padding: 5px;'>MATERIAL</th><th style='border: 1px solid #ccc; padding: 5px;'>CANTIDAD SOLICITADA</th><th style='border: 1px solid #ccc; padding: 5px;'>UM MEDIDA</th><th style='border: 1px solid #ccc; padding: 5px;'>FECHA PROGRAMADA DE ENTREGA</th></tr>"

                For Each row As DataRow In ordenCompra.Rows
                    Dim fecha_requisicion As Date = row("FECHA REQUISICIÓN")
                    ' Both dates are written as day-month-year with two-digit day and month,
                    ' independent of the machine's culture order.
                    Dim fecha_formateada As String = fecha_requisicion.ToString("dd-MM-yyyy") ' Formatear la fecha

                    Dim fecha_entrega As Date = CDate(row("FECHA PROGRAMADA DE ENTREGA"))
                    Dim entrega_formateada As String = fecha_entrega.ToString("dd-MM-yyyy") ' Formatear la fecha

                    ' One table row per order row, in the same column order as the header.
                    EmailBody += $"<tr style='border: 1px solid #ccc;'><td style='border: 1px solid #ccc; padding: 5px;'>{row("UNIDAD DE NEGOCIO").ToString()}</td><td style='border: 1px solid #ccc; padding: 5px;'>{row("FOLIO / OC2").ToString()}</td><td style='border: 1px solid #ccc; padding: 5px;'>{row("FOLIO / REQUI").ToString()}</td><td style='border: 1px solid #ccc; padding: 5px;'>{row("DEPARTAMENTO").ToString()}</td><td style='border: 1px solid #ccc; padding: 5px;'>{fecha_formateada}</td><td style='border: 1px solid #ccc; padding: 5px;'>{row("MATERIAL").ToString()}</td><td style='border: 1px solid #ccc; padding: 5px;'>{row("CANTIDAD SOLICITADA").ToString()}</td><td style='border: 1px solid #ccc; padding: 5px;'>{row("UM MEDIDA").ToString()}</td><td style='border: 1px solid #ccc; padding: 5px;'>{entrega_formateada}</td></tr>"
                Next

                EmailBody += "</table>"

                With mailItem
                    ' Left blank so the user picks the recipient in the displayed window.
                    .[To] = ""
                    ' With unit X, provider P, folio 10 and requisition 7 the subject reads "OC
                    ' X-P_10 / Requi: 7".
                    .Subject = $"OC {unidadNegocio}-{proveedor}_{folio} / Requi: {requi}"
                    .HTMLBody = "<h1>  <font color= ""#FDA856"">Buenos días</font> </h1>" +
  "<h3> <font color= ""#1C658C"">" +
  " </h3>" +
  "<h3> <font color= ""#1C658C""> Envió <font color= ""#357C3C""> orden de compra </font> para su programación y entrega en fecha requerida por favor: </h3>" +
  "<h3><b> Lista de productos que se solicita: </b></h3>" + EmailBody
                    ' Both files are attached together and only when generation succeeded, since
                    ' rutaOrden is non-empty only in that case.
                    If rutaOrden <> "" Then
                        .Attachments.Add(rutaOrden)
                        .Attachments.Add(rutaRequisicion)
                    End If
                End With
                ' Display opens the draft for editing without sending it.
                mailItem.Display()

                ' Liberar las interfaces COM
                mailItem = Nothing
                outlookApp = Nothing
            Catch ex As Exception
                MessageBox.Show("Error al generar correo:" & ex.Message)
            End Try

        Else
            ' No order rows for the list means no quotation has been assigned yet, so no mail is
            ' built.
            MessageBox.Show("AÚN NO SE LE HA ASIGNADO UNA COTIZACIÓN A LA LISTA DE COMPRA", "Advertencia", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

End Class
