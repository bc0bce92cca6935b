Imports System.IO
Imports System.Reflection
Imports UglyToad.PdfPig
Imports REQUISICIONES.Tests.WarehouseJobsTests

' The invoice jobs: from frmRecepcionPedido's list column "Insertar Factura" (frmInsertarFactura_v3 and its
' "Agregar Factura", frmInsertarFactura_v2), and for the TRM warehouse from frmMainAlmacen's "Lista de Facturas".
Public Class InvoiceTests

    ' Enter pressed in a text box (what its KeyPress handlers see).
    Private Shared Sub Intro(c As Control)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {New KeyPressEventArgs(Chr(13))})
        Bombear()
    End Sub

    ' A click on a grid cell whose handler closes the window: ClicCelda's mouse messages without the painting and
    ' message pumping that follow them, which would run while frmInsertarFactura_v2 disposes itself on closing
    ' (FormClosed) and then Mono's modal loop of it never ends.
    Private Shared Sub ClicQueCierra(grid As DataGridView, fila As Integer, columna As Integer)
        grid.FirstDisplayedScrollingRowIndex = fila
        Dim r = grid.GetCellDisplayRectangle(columna, fila, False)
        Dim lp = New IntPtr(((r.Top + r.Height \ 2) << 16) Or (r.Left + r.Width \ 2))
        Dim wndProc = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        wndProc.Invoke(grid, {Message.Create(grid.Handle, &H201, New IntPtr(1), lp)})  ' WM_LBUTTONDOWN
        wndProc.Invoke(grid, {Message.Create(grid.Handle, &H202, IntPtr.Zero, lp)})    ' WM_LBUTTONUP
    End Sub

    ' A supplier invoice (CFDI) of supplier 3 with a numeric folio of its own, one concept (10 boxes) and the
    ' PDF of sample group 2. Returns its Xml_Id.
    Private Shared Function Factura(ByRef folio As String) As Integer
        folio = CStr(Date.Now.Ticks Mod 1000000000)
        Dim xml = CInt(Valor("INSERT INTO [BD_RenveMex].[dbo].[FIN_XML] (UUID, Folio, DateFactura, Provider_ID, ProviderName, ProviderRFC, Empresa, Moneda, TotalMXN, TotalUSD, GroupFile_ID) VALUES (@p0, @p1, GETDATE(), 3, 'EMPAQUES DE MICHOACAN SA DE CV', 'EMI030303CCC', 'RENVEMEX URUAPAN', 'MXN', 145, 0, 2); SELECT SCOPE_IDENTITY()", Guid.NewGuid().ToString(), folio))
        Valor("INSERT INTO [BD_RenveMex].[dbo].[FIN_ConceptosXml] (Xml_Id, NombreProductoSat, Cantidad, ValorUnitario, TotalMXN, TotalUSD) VALUES (@p0, 'CAJA DE CARTON', 10, 12.5, 145, 0)", xml)
        Return xml
    End Function

    Private Shared Function Fila(grid As DataGridView, columna As String, valor As Object) As Integer
        Return grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(columna).Value) = CStr(valor)).Index
    End Function

    ' The warehouse user of the TRM unit (4), the only one offered "Lista de Facturas".
    Private Shared Function AlmacenTrm() As String
        If CInt(Valor("SELECT COUNT(*) FROM Usuarios WHERE nombre_usuario = 'almacentrm'")) = 0 Then
            Valor("INSERT INTO Usuarios (nombre_usuario, [contraseña_usuario], nombre_completo, correo, IdTipoUsuario, id_departamento, id_unidadNegocio) VALUES ('almacentrm', '1234', 'ALMACEN TRM', 'almacentrm@empresa.example', 4, 60, 4)")
        End If
        Return "almacentrm"
    End Function

    ' Recepcion, "Insertar Factura", "Agregar Factura", "Asociar", the line ticked, "Aceptar": the invoice is
    ' linked to the list and its line; with all received, the invoice's 10 % completes the line (status 6) and
    ' the list, which closes.
    <Fact>
    Public Sub LinkInvoiceToListAndLine()
        Dim folio = RequisicionDeEmpaque(10)
        Dim lista = WarehouseJobsTests.Lista(folio)
        Valor("UPDATE requisicion_detalle SET cantidad_recibida = 10, porcentaje = 90 WHERE id_ListaCompra = @p0", lista)
        Dim folioFactura As String = Nothing
        Dim xml = Factura(folioFactura)
        Luego(Of frmInsertarFactura_v2)(Sub(f) ClicQueCierra(f.dgv_Facturas, Fila(f.dgv_Facturas, "Xml_Id", xml), f.dgv_Facturas.Columns("btnAsociarRequi").Index))
        Luego(Of frmInsertarFactura_v3)(Sub(f)
                                            Clic(f, "btnNewBill")
                                            ClicCelda(f.dgvPartidas, 0, f.dgvPartidas.Columns("IsXmlAssociated").Index)
                                            Clic(f, "btnSaveMultpleDb")
                                        End Sub)
        Recepcion(folio, Sub(f) ClicCelda(f.dgvListaCompra, 0, 9))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM SHOP_FacturasAndOrdenCompra WHERE Xml_Id = @p0 AND id_ListaCompra = @p1", xml, lista)))
        Assert.Equal(xml & " 6 100.00", Valor("SELECT CONCAT(Xml_Id, ' ', status_partida, ' ', porcentaje) FROM requisicion_detalle WHERE id_ListaCompra = @p0", lista))
        Assert.Equal("1 100.00 1", Valor("SELECT CONCAT(FacturaRecibida, ' ', porcentaje, ' ', estatus) FROM ListaCompra WHERE id_ListaCompra = @p0", lista))
        Assert.Contains("LISTA DE COMPRAS ENTREGADA COMPLETA", Mensajes)
    End Sub

    ' Insertar Factura, "Ver Factura": the invoice's PDF under FacturasPath is opened. Mono has no desktop to
    ' open a document with: it tries to run the file and refuses with "Access denied" (5) when the file is there,
    ' "Cannot find the specified file" (2) when it is not.
    <Fact>
    Public Sub ViewInvoiceOpensItsPdf()
        Dim folio = RequisicionDeEmpaque(10)
        Valor("INSERT INTO SHOP_FacturasAndOrdenCompra (Xml_Id, id_ListaCompra, IdUserCreated) VALUES (1, @p0, 4)", WarehouseJobsTests.Lista(folio))
        Dim abrir As Exception = Nothing
        Luego(Of frmInsertarFactura_v3)(Sub(f)
                                            abrir = Record.Exception(Sub() ClicCelda(f.dgFacturasLista, 0, f.dgFacturasLista.Columns("btnPdf").Index))
                                            f.Close()
                                        End Sub)
        Recepcion(folio, Sub(f) ClicCelda(f.dgvListaCompra, 0, 9))
        Assert.Equal(5, Assert.IsType(Of ComponentModel.Win32Exception)(abrir?.GetBaseException()).NativeErrorCode)
    End Sub

    ' Insertar Factura, "Ver Partidas": a PDF of the lines billed on the invoice, in C:\requisitions.
    <Fact>
    Public Sub InvoiceLinesPdfListsBilledLines()
        Dim folio = RequisicionDeEmpaque(10)
        Dim lista = WarehouseJobsTests.Lista(folio)
        Dim folioFactura As String = Nothing
        Dim xml = Factura(folioFactura)
        Valor("INSERT INTO SHOP_FacturasAndOrdenCompra (Xml_Id, id_ListaCompra, IdUserCreated) VALUES (@p0, @p1, 4)", xml, lista)
        Valor("UPDATE requisicion_detalle SET Xml_Id = @p0 WHERE id_ListaCompra = @p1", xml, lista)
        Dim inicio = Date.Now.AddSeconds(-1)
        Luego(Of frmInsertarFactura_v3)(Sub(f)
                                            ClicCelda(f.dgFacturasLista, 0, f.dgFacturasLista.Columns("btnPdfPartidas").Index)
                                            f.Close()
                                        End Sub)
        Recepcion(folio, Sub(f) ClicCelda(f.dgvListaCompra, 0, 9))
        Dim pdf = New DirectoryInfo(".").GetFiles("requisicion_*.pdf", SearchOption.AllDirectories).Where(Function(x) x.LastWriteTime >= inicio).Single()
        ' Opened by the path the program wrote it to: Mono keeps the backslashes of "C:\\requisitions" in the folder's
        ' name when writing, but turns them into separators in FileInfo's names.
        Using datos As New FileStream(Path.Combine("C:\\requisitions", pdf.Name), FileMode.Open), doc = PdfDocument.Open(datos)
            Dim texto = String.Join(" ", doc.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
            Assert.Contains("CARTON", texto)
            Assert.Contains(CStr(folio), texto)
        End Using
    End Sub

    ' The TRM warehouse's "Lista de Facturas": every supplier invoice, narrowed by the search box, which keeps the
    ' grid's columns as they were.
    <Fact>
    Public Sub InvoiceListSearchesInvoices()
        Dim folioFactura As String = Nothing
        Factura(folioFactura)
        Dim folios As New List(Of String)
        Dim vistas As New List(Of String)   ' the grid's visible columns, before and after the search
        Dim columnas = Function(g As DataGridView) String.Join(" ", g.Columns.Cast(Of DataGridViewColumn).Where(Function(c) c.Visible).Select(Function(c) c.Name))
        Luego(Of frmInsertarFactura_v2)(Sub(f)
                                            vistas.Add(columnas(f.dgv_Facturas))
                                            f.txtBuscar.Text = folioFactura
                                            Intro(f.txtBuscar)
                                            folios.AddRange(f.dgv_Facturas.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells("Folio").Value)))
                                            vistas.Add(columnas(f.dgv_Facturas))
                                            f.Close()
                                        End Sub)
        Using m = Principal(Of frmMainAlmacen)(AlmacenTrm())
            Ejecutar(Sub() Clic(m, "btListaFacturas"))
        End Using
        Assert.Equal({folioFactura}, folios)
        Assert.Equal(vistas(0), vistas(1))
    End Sub

    ' Lista de Facturas, "Asociar", a service order picked, "Asociar": the invoice becomes a delivered
    ' requisition of that service order, a line per concept mapped to a workshop product, in a list that carries it.
    <Fact>
    Public Sub InvoiceAssociatedWithServiceOrder()
        Dim orden = CInt(Valor("INSERT INTO [BD_TRM].[dbo].[TRM_OrdenServicio] (Taller, idEco, Servicio, ReporteFallas) VALUES ('Taller', 2, 'CAMBIO DE LLANTAS', 'LLANTA PONCHADA'); SELECT SCOPE_IDENTITY()"))
        Dim xml = 2   ' the sample invoice of folio 200 (db/03_data.sql)
        Luego(Of frmInsertarFactura_v2)(Sub(f)
                                            ClicCelda(f.dgv_Facturas, Fila(f.dgv_Facturas, "Xml_Id", xml), f.dgv_Facturas.Columns("btnAsociarOrden").Index)
                                            f.Close()
                                        End Sub)
        Luego(Of frmAsociarOrden)(Sub(f)
                                      ClicCelda(f.dgvOrdenesServicio, Fila(f.dgvOrdenesServicio, "idOrdenServicio", orden), f.dgvOrdenesServicio.Columns("Servicio").Index)
                                      Clic(f, "btnAsociarOrden")
                                  End Sub)
        Using m = Principal(Of frmMainAlmacen)(AlmacenTrm())
            Ejecutar(Sub() Clic(m, "btListaFacturas"))
        End Using
        Dim requi = Valor("SELECT id_requi FROM requisicion_detalle WHERE idOrdenServicio = @p0", orden)
        Assert.Equal("7 4 60", Valor("SELECT CONCAT(status_requi, ' ', id_unidadNegocio, ' ', (SELECT id_segmentoNegocio FROM requisicion_detalle WHERE id_requi = @p0)) FROM requisicion WHERE id_requi = @p0", requi))
        Assert.Equal("6 1000.00 " & xml, Valor("SELECT CONCAT(producto, ' ', cantidad, ' ', Xml_Id) FROM requisicion_detalle WHERE id_requi = @p0", requi))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM SHOP_FacturasAndOrdenCompra WHERE Xml_Id = @p0", xml)))
    End Sub
End Class
