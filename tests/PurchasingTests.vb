Imports System.IO
Imports System.Reflection
Imports ClosedXML.Excel
Imports UglyToad.PdfPig

' Purchasing (user compras, type 3) from frmMainValida: the grid's buttons and its right-click menu, the
' purchase lists (frmCrearListasCompra, frmListaProductos), quotations (frmLlenarListaCompra), purchase
' orders (frmRequiValidadaV) and the missing-material list (frmRecepcionPedido). Each test makes its own
' requisition; being the newest, it is the first of the grid.
Public Class PurchasingTests
    Private Shared ReadOnly Outbox As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Outbox")

    ' A finished requisition of the requester (unit 1, authorized, verified by purchasing) with its dates row.
    Private Shared Function Requisicion(Optional status As Integer = 3, Optional verificada As Integer = 1) As Integer
        Dim req = CInt(Valor("INSERT INTO requisicion (id_usuario, status_requi, terminado, id_unidadNegocio, IsVerified, IdUserCreated, id_autorizante, id_validacion, observacion_solicita) VALUES (1, @p0, 1, 1, @p1, 1, 2, @p2, 'PRUEBA COMPRAS'); SELECT SCOPE_IDENTITY();", status, verificada, If(status >= 4, CObj(3), DBNull.Value)))
        Valor("INSERT INTO fechas_requisicion (id_requi, fecha_emision, fecha_autorizacion) VALUES (@p0, NOW(), NOW())", req)
        Return req
    End Function

    ' A product of the catalog that only the calling test asks for (so no other line's price history shows).
    Private Shared Function Producto(nombre As String) As Integer
        Return CInt(Valor("INSERT INTO productos (prod_nombre, prod_descripcion, id_unidad, id_categoriaProducto) VALUES (@p0, 'PRUEBA', 1, 1); SELECT SCOPE_IDENTITY();", nombre))
    End Function

    ' A purchase list of the requisition (status_lista 4 in quotation, 5 authorized).
    Private Shared Function Lista(req As Integer, status As Integer) As Integer
        Return CInt(Valor("INSERT INTO ListaCompra (id_requisicion, monto_total, fecha, fecha_entrega, status_lista) VALUES (@p0, 0, NOW(), NOW(), @p1); SELECT SCOPE_IDENTITY();", req, status))
    End Function

    ' A line of the requisition (department 17 of unit 1) at the given status, on a list or none.
    Private Shared Function Linea(req As Integer, status As Integer, Optional lista As Integer = 0, Optional producto As Integer = 1, Optional cantidad As Decimal = 3, Optional recibida As Decimal = 0) As Integer
        Return CInt(Valor("INSERT INTO requisicion_detalle (id_requi, producto, cantidad, motivo, status_partida, terminado_detalle, id_segmentoNegocio, id_ListaCompra, cantidad_recibida) VALUES (@p0, @p1, @p2, 'PARA PRUEBA', @p3, 1, 17, @p4, @p5); SELECT SCOPE_IDENTITY();", req, producto, cantidad, status, lista, recibida))
    End Function

    Private Shared Function Dato(tabla As String, columna As String, id As String, clave As Integer) As Object
        Return Valor($"SELECT {columna} FROM {tabla} WHERE {id} = @p0", clave)
    End Function

    Private Shared Function Grid(m As Form) As DataGridView
        Return Control(Of DataGridView)(m, "dgvPartidas")
    End Function

    ' The grid row of a line.
    Private Shared Function Fila(m As Form, idDetalle As Integer) As Integer
        Return Grid(m).Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("id_partida").Value) = idDetalle).Index
    End Function

    ' Right click on the line's row and a click on the item of the menu that opens.
    Private Shared Sub Menu(m As frmMainValida, idDetalle As Integer, opcion As String)
        ClicDerechoCelda(Grid(m), Fila(m, idDetalle), 5)
        Dim menu = CType(GetType(frmMainValida).GetField("contextMenu", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(m), ContextMenuStrip)
        Assert.True(menu.Visible, "the right click opened no menu")
        menu.Items.Cast(Of ToolStripItem).First(Function(i) i.Text = opcion).PerformClick()
        menu.Close()
    End Sub

    ' A click on a link of a LinkLabel (what LinkClicked handlers see).
    Private Shared Sub Enlace(f As Form, nombre As String)
        Dim l = Control(Of LinkLabel)(f, nombre)
        GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(l, New Object() {New LinkLabelLinkClickedEventArgs(l.Links(0))})
        Bombear()
    End Sub

    ' A mouse click on a button, which first takes the focus (and so ends the edit of a grid cell).
    Private Shared Sub Pulsar(f As Form, nombre As String)
        Control(Of Control)(f, nombre).Focus()
        Clic(f, nombre)
    End Sub

    ' The user types a value into a grid cell and leaves it.
    Private Shared Sub Escribir(g As DataGridView, fila As Integer, columna As Integer, texto As String)
        g.CurrentCell = g.Rows(fila).Cells(columna)
        g.BeginEdit(True)
        g.EditingControl.Text = texto
        g.EndEdit()
        Bombear()
    End Sub

    ' What the user writes in the InputBox that opens next, then OK.
    Private Shared Sub Teclear(texto As String)
        Cuando(Of Form)(Sub(f)
                            f.Controls.OfType(Of TextBox).First().Text = texto
                            f.Controls.OfType(Of Button).First(Function(b) b.Text.Replace("&", "") = "OK").PerformClick()
                        End Sub)
    End Sub

    ' Draft folders written by the Outlook stand-in since a moment, whose name holds a text.
    Private Shared Function Borradores(desde As Date, texto As String) As List(Of String)
        If Not Directory.Exists(Outbox) Then Return New List(Of String)
        Return Directory.GetDirectories(Outbox).Where(Function(d) Directory.GetCreationTime(d) >= desde.AddSeconds(-1) AndAlso Path.GetFileName(d).Contains(texto)).ToList()
    End Function

    ' Ticking "Aut Compras" on a line authorizes its whole requisition for purchasing and queues the notice mail.
    <Fact>
    Public Sub AutComprasTickAuthorizesTheRequisition()
        Dim req = Requisicion(verificada:=0)
        Dim det = Linea(req, 3)
        Linea(req, 3, producto:=2)
        Using m = Principal(Of frmMainValida)("compras")
            Responder("Yes", "Los cambios se aplicarán a todas las partidas")
            Ejecutar(Sub() ClicCelda(Grid(m), Fila(m, det), 0))
        End Using
        Assert.True(CBool(Dato("requisicion", "IsVerified", "id_requi", req)))
        Assert.Equal(3, CInt(Dato("requisicion", "IdUserAuthCompras", "id_requi", req)))
        Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM FailedEmails WHERE Subject = @p0", "REQ AUTORIZADA FOLIO #" & req)))
    End Sub

    ' "Aut Compras" with no date filter ticked: the notice mail is queued all the same.
    <Fact>
    Public Sub AutComprasTickWithoutDateFilterQueuesTheMail()
        Dim req = Requisicion(verificada:=0)
        Dim det = Linea(req, 3)
        Using m = Principal(Of frmMainValida)("compras")
            Control(Of CheckBox)(m, "chkEmision").Checked = False
            Responder("Yes", "Los cambios se aplicarán a todas las partidas")
            Ejecutar(Sub() ClicCelda(Grid(m), Fila(m, det), 0))
        End Using
        Assert.Equal(2, CInt(Valor("SELECT COUNT(*) FROM FailedEmails WHERE Subject = @p0", "REQ AUTORIZADA FOLIO #" & req)))
    End Sub

    ' "Aut Compras" on a requisition whose creator has a coordinator: the notice is queued for the creator, the
    ' creator's authorizer and the coordinator, once each.
    <Fact>
    Public Sub AutComprasTickNotifiesTheCreatorsCoordinator()
        Dim coordinador = CInt(Valor("INSERT INTO Usuarios (nombre_usuario, [contraseña_usuario], nombre_completo, correo, IdTipoUsuario, id_departamento, id_unidadNegocio) VALUES ('coordina', '1234', 'COORDINA PRUEBA', 'coordina@empresa.example', 1, 17, 1); SELECT SCOPE_IDENTITY()"))
        Dim auxiliar = CInt(Valor("INSERT INTO Usuarios (nombre_usuario, [contraseña_usuario], nombre_completo, correo, id_autorizante1, IdTipoUsuario, id_departamento, id_unidadNegocio, CoordinadorAutorizante) VALUES ('auxiliar', '1234', 'AUXILIAR PRUEBA', 'auxiliar@empresa.example', 2, 1, 17, 1, @p0); SELECT SCOPE_IDENTITY()", coordinador))
        Dim req = Requisicion(verificada:=0)
        Valor("UPDATE requisicion SET IdUserCreated = @p0 WHERE id_requi = @p1", auxiliar, req)
        Dim det = Linea(req, 3)
        Using m = Principal(Of frmMainValida)("compras")
            Responder("Yes", "Los cambios se aplicarán a todas las partidas")
            Ejecutar(Sub() ClicCelda(Grid(m), Fila(m, det), 0))
        End Using
        For Each correo In {"auxiliar@empresa.example", "autoriza@empresa.example", "coordina@empresa.example"}
            Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM FailedEmails WHERE RTRIM(Subject) = @p0 AND EmailAddress = @p1", "REQ AUTORIZADA FOLIO #" & req, correo)))
        Next
    End Sub

    ' "Lista compra" on a pending line, "Crear Lista", one product moved to the list and "Guardar Lista".
    <Fact>
    Public Sub ListaCompraButtonBuildsAPurchaseList()
        Dim req = Requisicion()
        Dim det = Linea(req, 3)
        Dim otra = Linea(req, 3, producto:=2)
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmCrearListasCompra)(Sub(f)
                                                   Enlace(f, "LinkLabel1")
                                                   f.Close()
                                               End Sub)
            Luego(Of frmListaProductos)(Sub(f)
                                                Dim disponibles = Control(Of DataGridView)(f, "dgvDetalle1")
                                                ClicCelda(disponibles, disponibles.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = det).Index, 2)
                                                Clic(f, "btnAgregar")
                                                Clic(f, "btnGuardarLista")
                                            End Sub)
            Ejecutar(Sub() ClicCelda(Grid(m), Fila(m, det), 3))
        End Using
        Dim lista = CInt(Dato("requisicion_detalle", "id_ListaCompra", "id_detalle", det))
        Assert.Equal(4, CInt(Dato("ListaCompra", "status_lista", "id_ListaCompra", lista)))
        Assert.Equal(req, CInt(Dato("ListaCompra", "id_requisicion", "id_ListaCompra", lista)))
        Assert.Equal(4, CInt(Dato("requisicion_detalle", "status_partida", "id_detalle", det)))
        Assert.Equal(0, CInt(Dato("requisicion_detalle", "id_ListaCompra", "id_detalle", otra)))
    End Sub

    ' "Solicitar Cotizacion" on a list leaves an Outlook draft asking for the quotation of its products.
    <Fact>
    Public Sub SolicitarCotizacionLeavesADraft()
        Dim req = Requisicion()
        Dim lista = PurchasingTests.Lista(req, 4)
        Dim det = Linea(req, 4, lista, producto:=2, cantidad:=5)
        Dim desde = Date.Now
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmCrearListasCompra)(Sub(f)
                                                   ClicCelda(Control(Of DataGridView)(f, "dgvListaCompra"), 0, 7)
                                                   f.Close()
                                               End Sub)
            Ejecutar(Sub() ClicCelda(Grid(m), Fila(m, det), 3))
        End Using
        Dim draft = Borradores(desde, "COTIZACIÓN").Single(Function(d) d.EndsWith("FOLIO  " & req))
        Dim html = File.ReadAllText(Path.Combine(draft, "draft.html"))
        Assert.Contains("DESARMADOR PLANO", html)
        Assert.Contains(">5.00<", html)
    End Sub

    ' "Asignar Cotizacion", a supplier, dollars and a typed price (the amount follows), "Insertar cotizacion",
    ' the quotation ticked as principal and "Autorizar compra": the list and its line are in transit. A packaging
    ' purchase in pesos made just before leaves the day's dollar rate to the quotation.
    <Fact>
    Public Sub QuotationWithTypedPriceAuthorizesThePurchase()
        Valor("INSERT INTO TipoCambio (TasaCambio, fecha_tipoCambio) VALUES (17.5, NOW())")
        RequisitionTests.CompraEmpaqueEnPesos()
        Dim req = Requisicion()
        Dim lista = PurchasingTests.Lista(req, 4)
        Dim det = Linea(req, 4, lista, Producto("ARTICULO COTIZADO"), cantidad:=3)
        Dim importe As String = Nothing
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmCrearListasCompra)(Sub(f)
                                                   ClicCelda(Control(Of DataGridView)(f, "dgvListaCompra"), 0, 8)
                                                   f.Close()
                                               End Sub)
            Luego(Of frmLlenarListaCompra)(Sub(f)
                                                   Control(Of ComboBox)(f, "cbProveedores").SelectedValue = 1
                                                   Control(Of ComboBox)(f, "cbTipoMoneda").SelectedValue = 2
                                                   Dim detalle = Control(Of DataGridView)(f, "DgvDetalle")
                                                   Escribir(detalle, 0, 5, "12.5")
                                                   importe = CStr(detalle.Rows(0).Cells(6).Value)
                                                   Clic(f, "Button4")
                                                   ClicCelda(Control(Of DataGridView)(f, "dgv_Archivos"), 0, 8)
                                                   Pulsar(f, "btnGuardar")
                                               End Sub)
            Responder("No", "adjuntar Excel")
            Ejecutar(Sub() ClicCelda(Grid(m), Fila(m, det), 3))
        End Using
        Assert.Equal("37.5", importe)
        Assert.Equal(5, CInt(Dato("requisicion_detalle", "status_partida", "id_detalle", det)))
        Assert.Equal(37.5D, CDec(Dato("requisicion_detalle", "importe", "id_detalle", det)))
        Assert.Equal(656.25D, CDec(Dato("requisicion_detalle", "importemx", "id_detalle", det)))
        Assert.Equal(1, CInt(Dato("requisicion_detalle", "id_proveedor", "id_detalle", det)))
        Assert.Equal(5, CInt(Dato("ListaCompra", "status_lista", "id_ListaCompra", lista)))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM archivos WHERE id_ListaCompra = @p0 AND opc_principal = 1", lista)))
        Assert.Equal(4, CInt(Dato("requisicion", "status_requi", "id_requi", req)))
    End Sub

    ' Two quotations inserted one after the other, a file uploaded for the first one only: the second
    ' quotation has no file of its own and does not point at the first one's document.
    <Fact>
    Public Sub SecondQuotationWithoutUploadHasNoFile()
        Dim req = Requisicion()
        Dim lista = PurchasingTests.Lista(req, 4)
        Dim det = Linea(req, 4, lista, Producto("ARTICULO DOS COTIZACIONES"), cantidad:=2)
        Dim archivo = Path.Combine(Path.GetTempPath(), "cotizacion.pdf")
        File.WriteAllText(archivo, "%PDF-1.4")
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmCrearListasCompra)(Sub(f)
                                                   ClicCelda(Control(Of DataGridView)(f, "dgvListaCompra"), 0, 8)
                                                   f.Close()
                                               End Sub)
            Luego(Of frmLlenarListaCompra)(Sub(f)
                                                   Dim detalle = Control(Of DataGridView)(f, "DgvDetalle")
                                                   Clic(f, "Button3")
                                                   For Each proveedor In {1, 2}
                                                       Control(Of ComboBox)(f, "cbProveedores").SelectedValue = proveedor
                                                       Control(Of ComboBox)(f, "cbTipoMoneda").SelectedValue = 1
                                                       Escribir(detalle, 0, 5, CStr(10 * proveedor))
                                                       Clic(f, "Button4")
                                                   Next
                                                   f.Close()
                                               End Sub)
            Cuando(Of Form)(Sub(d)
                                d.Controls.OfType(Of ComboBox).First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = archivo
                                d.AcceptButton.PerformClick()
                            End Sub)
            Ejecutar(Sub() ClicCelda(Grid(m), Fila(m, det), 3))
        End Using
        Dim primero = CStr(Valor("SELECT nombre_archivo FROM archivos WHERE id_ListaCompra = @p0 AND id_proveedor = 1", lista))
        Assert.StartsWith("COT" & req & "-", primero)
        Assert.Equal("", CStr(Valor("SELECT nombre_archivo FROM archivos WHERE id_ListaCompra = @p0 AND id_proveedor = 2", lista)))
        Assert.Equal("", CStr(Valor("SELECT ruta_archivo FROM archivos WHERE id_ListaCompra = @p0 AND id_proveedor = 2", lista)))
    End Sub

    ' A list in transit with two lines bought from supplier 1 and two quotation files, the second one principal.
    Private Shared Function ListaEnTransito(ByRef req As Integer, ByRef det As Integer) As Integer
        req = Requisicion(4)
        Dim lista = PurchasingTests.Lista(req, 5)
        det = Linea(req, 5, lista, producto:=1, cantidad:=10)
        Linea(req, 5, lista, producto:=4, cantidad:=200)
        Valor("UPDATE requisicion_detalle SET precio_unitario = 12.5, importe = cantidad * 12.5, id_proveedor = 1, FechaEntrega = NOW(), fecha_modificacion = NOW() WHERE id_ListaCompra = @p0", lista)
        Valor("INSERT INTO archivos (nombre_archivo, ruta_archivo, id_requi, id_ListaCompra, id_tipoArchivo, opc_principal, id_proveedor, importe, id_moneda, fecha_entrega) VALUES ('COT-A.pdf', '/COT-A.pdf', @p0, @p1, 1, 0, 2, 900, 2, NOW()), ('COT-B.pdf', '/COT-B.pdf', @p0, @p1, 1, 1, 1, 2625, 1, NOW())", req, lista)
        Return lista
    End Function

    ' "Generar" on an order in transit makes the purchase order workbook (each line once, however many
    ' quotation files the list has) and its PDF, and a draft to the supplier with both attached.
    <Fact>
    Public Sub GenerarMakesThePurchaseOrderOnce()
        Dim req, det As Integer
        Dim lista = ListaEnTransito(req, det)
        Dim desde = Date.Now
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmRequiValidadaV)(Sub(f)
                                                ClicCelda(Control(Of DataGridView)(f, "dgvListaCompra"), 0, 9)
                                                Clic(f, "Button3")
                                            End Sub)
            Responder("Yes", "adjuntar Excel")
            Ejecutar(Sub() ClicCelda(Grid(m), Fila(m, det), 3))
        End Using
        Dim draft = Borradores(desde, "PAPELERIA DEL CENTRO SA DE CV_" & lista).Single()
        Dim xlsx = Directory.GetFiles(draft, "*.xlsx").Single()
        Using wb As New XLWorkbook(xlsx)
            Dim ws = wb.Worksheet(1)
            Assert.Equal("PAPELERIA DEL CENTRO SA DE CV", ws.Cell(7, 7).GetString())
            Assert.Equal("HOJAS BLANCAS CARTA", ws.Cell(25, 2).GetString())
            Assert.Equal("CAJA DE CARTON AGUACATE", ws.Cell(27, 2).GetString())
            Assert.Equal("", ws.Cell(29, 2).GetString())
            Assert.Equal("MXN", ws.Cell(25, 11).GetString())
            Assert.Equal(CStr(lista), ws.Cell(4, 11).GetString())
        End Using
        Using pdf = PdfDocument.Open(Directory.GetFiles(draft, "*.pdf").Single())
            Dim words = String.Join(" ", pdf.GetPages().SelectMany(Function(p) p.GetWords()).Select(Function(w) w.Text))
            Assert.Contains("AGUACATE", words)
            Assert.Contains("MXN", words)
        End Using
        Assert.Contains("Requi: " & req, File.ReadAllText(Path.Combine(draft, "draft.html")))
    End Sub

    ' "Lista compra" on a line in transit shows its order with supplier and amount, and the order's lines.
    <Fact>
    Public Sub ListaCompraOnALineInTransitShowsItsOrder()
        Dim req, det As Integer
        Dim lista = ListaEnTransito(req, det)
        Valor("UPDATE ListaCompra SET monto_total = 2625 WHERE id_ListaCompra = @p0", lista)
        PurchasingTests.Lista(req, 5)
        Dim ordenes As DataGridView = Nothing, lineas As New List(Of String), dias As String = Nothing
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmRequiValidadaV)(Sub(f)
                                                ordenes = Control(Of DataGridView)(f, "dgvListaCompra")
                                                Assert.Equal(lista, CInt(ordenes.Rows(0).Cells(1).Value))
                                                Assert.Equal("PAPELERIA DEL CENTRO SA DE CV", ordenes.Rows(0).Cells(2).Value)
                                                Assert.Equal("$2,625", ordenes.Rows(0).Cells(3).Value)
                                                dias = CStr(ordenes.Rows(1).Cells(5).Value)
                                                ClicCelda(ordenes, 0, 2)
                                                lineas.AddRange(Control(Of DataGridView)(f, "dgv_Detalle").Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(2).Value)))
                                                Clic(f, "Button3")
                                            End Sub)
            Ejecutar(Sub() ClicCelda(Grid(m), Fila(m, det), 3))
        End Using
        Assert.Equal({"HOJAS BLANCAS CARTA", "CAJA DE CARTON AGUACATE"}, lineas)
        Assert.Equal("", dias)   ' the second order has no quotation: no day count of the first one
    End Sub

    ' "Recotizar" on a line in transit sends it back to pending, out of its list.
    <Fact>
    Public Sub RecotizarSendsALineBackToQuotation()
        Dim req = Requisicion(4)
        Dim lista = PurchasingTests.Lista(req, 5)
        Dim det = Linea(req, 5, lista)
        Using m = Principal(Of frmMainValida)("compras")
            Responder("Yes", "cambiar el estatus de la partida")
            Ejecutar(Sub() Menu(m, det, "Recotizar"))
        End Using
        Assert.Equal(3, CInt(Dato("requisicion_detalle", "status_partida", "id_detalle", det)))
        Assert.Equal(0, CInt(Dato("requisicion_detalle", "id_ListaCompra", "id_detalle", det)))
    End Sub

    ' "Eliminar" removes the line.
    <Fact>
    Public Sub EliminarRemovesTheLine()
        Dim req = Requisicion()
        Dim det = Linea(req, 3)
        Dim otra = Linea(req, 3, producto:=2)
        Using m = Principal(Of frmMainValida)("compras")
            Responder("Yes", "seguro de eliminar")
            Ejecutar(Sub() Menu(m, det, "Eliminar"))
        End Using
        Assert.Equal(0, CInt(Valor("SELECT COUNT(*) FROM requisicion_detalle WHERE id_detalle = @p0", det)))
        Assert.Equal(1, CInt(Valor("SELECT COUNT(*) FROM requisicion_detalle WHERE id_detalle = @p0", otra)))
    End Sub

    ' "Cambiar articulo" puts another product on the line.
    <Fact>
    Public Sub CambiarArticuloChangesTheProduct()
        Dim det = Linea(Requisicion(), 3, producto:=1)
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmChangePartidaProduct)(Sub(f)
                                                      Control(Of ComboBox)(f, "cboProducts").SelectedValue = 3
                                                      Clic(f, "Button5")
                                                  End Sub)
            Ejecutar(Sub() Menu(m, det, "Cambiar articulo"))
        End Using
        Assert.Equal(3, CInt(Dato("requisicion_detalle", "producto", "id_detalle", det)))
    End Sub

    ' The same on a line whose product has no photo nor subcategory (NULLs): the dialog loads and changes it too.
    <Fact>
    Public Sub CambiarArticuloOfAProductWithoutPhoto()
        Dim det = Linea(Requisicion(), 3, producto:=Producto("ARTICULO SIN FOTO"))
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmChangePartidaProduct)(Sub(f)
                                                      Control(Of ComboBox)(f, "cboProducts").SelectedValue = 3
                                                      Clic(f, "Button5")
                                                  End Sub)
            Ejecutar(Sub() Menu(m, det, "Cambiar articulo"))
        End Using
        Assert.Equal(3, CInt(Dato("requisicion_detalle", "producto", "id_detalle", det)))
    End Sub

    ' "Cambiar articulo", the search button and a double click on a product of the catalog: the dialog closes
    ' with that product chosen, which "Guardar" puts on the line.
    <Fact>
    Public Sub CambiarArticuloPicksTheProductFromTheSearch()
        Dim det = Linea(Requisicion(), 3, producto:=1)
        Dim elegido As Object = Nothing
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmChangePartidaProduct)(Sub(f)
                                                      Clic(f, "Button7")
                                                      elegido = Control(Of ComboBox)(f, "cboProducts").SelectedValue
                                                      Clic(f, "Button5")
                                                  End Sub)
            Luego(Of frmBuscarProducto)(Sub(b)
                                           Dim g = Control(Of DataGridView)(b, "dgv_Productos")
                                           ClicCelda(g, g.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("ID").Value) = 2).Index, g.Columns("NOMBRE").Index, doble:=True)
                                       End Sub)
            Ejecutar(Sub() Menu(m, det, "Cambiar articulo"))
        End Using
        Assert.Equal(2, CInt(elegido))
        Assert.Equal(2, CInt(Dato("requisicion_detalle", "producto", "id_detalle", det)))
    End Sub

    ' "Historial articulo" lists every request of the line's product.
    <Fact>
    Public Sub HistorialArticuloListsEveryRequestOfTheProduct()
        Dim producto = PurchasingTests.Producto("ARTICULO DE HISTORIAL")
        Dim antes = Linea(Requisicion(), 3, producto:=producto, cantidad:=2)
        Dim det = Linea(Requisicion(), 3, producto:=producto, cantidad:=7)
        Valor("INSERT INTO fechas_requisicion (id_requiDetalle, fecha_emision) VALUES (@p0, '2026-03-01')", antes)
        Dim filas As New List(Of String), fechas As New List(Of Object)
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of modalHistorialProducto)(Sub(f)
                                                     filas.AddRange(Control(Of DataGridView)(f, "dgvHistorialProductos").Rows.Cast(Of DataGridViewRow).Select(Function(r) $"{r.Cells(0).Value} {r.Cells(6).Value} {r.Cells(7).Value}"))
                                                     fechas.AddRange(Control(Of DataGridView)(f, "dgvHistorialProductos").Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(4).Value))
                                                     f.Close()
                                                 End Sub)
            Ejecutar(Sub() Menu(m, det, "Historial articulo"))
        End Using
        Assert.Equal({$"{antes} ARTICULO DE HISTORIAL 2", $"{det} ARTICULO DE HISTORIAL 7"}, filas)
        Assert.Equal({CObj(New Date(2026, 3, 1)), Nothing}, fechas)   ' the line without dates row shows none, not the other's
    End Sub

    ' "Añadir observación" writes the purchasing note typed in the InputBox.
    <Fact>
    Public Sub AnadirObservacionWritesTheNote()
        Dim det = Linea(Requisicion(), 3)
        Using m = Principal(Of frmMainValida)("compras")
            Teclear("LLAMAR AL PROVEEDOR")
            Ejecutar(Sub() Menu(m, det, "Añadir observación"))
        End Using
        Assert.Equal("LLAMAR AL PROVEEDOR", Dato("requisicion_detalle", "Descripcion", "id_detalle", det))
    End Sub

    ' "Cancelar Pendientes" on a line in transit cuts it to the quantity received.
    <Fact>
    Public Sub CancelarPendientesClosesTheLineAtTheReceivedQuantity()
        Dim req = Requisicion(4)
        Dim lista = PurchasingTests.Lista(req, 5)
        Dim det = Linea(req, 5, lista, cantidad:=10, recibida:=4)
        Using m = Principal(Of frmMainValida)("compras")
            Ejecutar(Sub() Menu(m, det, "Cancelar Pendientes"))
            Assert.Contains("Cantidad pendiente cancelada", Mensajes)
        End Using
        Assert.Equal(4D, CDec(Dato("requisicion_detalle", "cantidad", "id_detalle", det)))
        Assert.False(IsDBNull(Dato("requisicion_detalle", "fecha_recepcion", "id_detalle", det)))
        Assert.Equal(90D, CDec(Dato("ListaCompra", "porcentaje", "id_ListaCompra", lista)))
    End Sub

    ' "Cambiar prioridad" makes a normal line urgent.
    <Fact>
    Public Sub CambiarPrioridadTogglesThePriority()
        Dim det = Linea(Requisicion(), 3)
        Using m = Principal(Of frmMainValida)("compras")
            Ejecutar(Sub() Menu(m, det, "Cambiar prioridad"))
        End Using
        Assert.Equal(2, CInt(Dato("requisicion_detalle", "id_prioridad", "id_detalle", det)))
    End Sub

    ' "Cambiar Fecha de Recepción" stores the date picked in frmChangeFechaRecepcion.
    <Fact>
    Public Sub CambiarFechaDeRecepcionStoresTheDate()
        Dim req = Requisicion(4)
        Dim det = Linea(req, 6, PurchasingTests.Lista(req, 5), recibida:=3)
        Valor("UPDATE requisicion_detalle SET fecha_recepcion = NOW() WHERE id_detalle = @p0", det)
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmChangeFechaRecepcion)(Sub(f)
                                                      Control(Of DateTimePicker)(f, "dtpFechaRecepcion").Value = New Date(2025, 3, 14)
                                                      Clic(f, "Button5")
                                                  End Sub)
            Ejecutar(Sub() Menu(m, det, "Cambiar Fecha de Recepción"))
        End Using
        Assert.Equal(New Date(2025, 3, 14), CDate(Dato("requisicion_detalle", "fecha_recepcion", "id_detalle", det)).Date)
    End Sub

    ' "Mover partida a revision" with a reason, then "Quitar de revision".
    <Fact>
    Public Sub RevisionMovesALineInAndOut()
        Dim det = Linea(Requisicion(), 3)
        Using m = Principal(Of frmMainValida)("compras")
            Teclear("FALTA FICHA TECNICA")
            Ejecutar(Sub() Menu(m, det, "Mover partida a revision"))
            Assert.True(CBool(Dato("requisicion_detalle", "IsRevision", "id_detalle", det)))
            Assert.Equal("FALTA FICHA TECNICA", Dato("requisicion_detalle", "RevisionCommentary", "id_detalle", det))
            Ejecutar(Sub() Menu(m, det, "Quitar de revision"))
        End Using
        Assert.False(CBool(Dato("requisicion_detalle", "IsRevision", "id_detalle", det)))
    End Sub

    ' A quantity typed in the grid's Cantidad column is saved while the line is pending.
    <Fact>
    Public Sub QuantityTypedInTheGridIsSaved()
        Dim det = Linea(Requisicion(), 3, cantidad:=3)
        Using m = Principal(Of frmMainValida)("compras")
            Ejecutar(Sub() Escribir(Grid(m), Fila(m, det), 20, "8"))
        End Using
        Assert.Equal(8D, CDec(Dato("requisicion_detalle", "cantidad", "id_detalle", det)))
    End Sub

    ' From a line in the warehouse, frmRecepcionPedido's "Nueva orden de compra de materiales pendientes"
    ' with the short line ticked: the missing quantity goes to a new list in quotation; the invoice files reload
    ' with their path under RUTA.
    <Fact>
    Public Sub MissingMaterialGoesToANewList()
        Dim req = Requisicion(4)
        Dim lista = PurchasingTests.Lista(req, 5)
        Dim det = Linea(req, 6, lista, cantidad:=10, recibida:=4)
        Valor("INSERT INTO archivos (nombre_archivo, ruta_archivo, id_requi, id_ListaCompra, id_tipoArchivo, opc_principal, id_proveedor, importe) VALUES ('FAC.pdf', '/FAC.pdf', @p0, @p1, 2, 0, 1, 100)", req, lista)
        Dim ruta As Object = Nothing
        Using m = Principal(Of frmMainValida)("compras")
            Luego(Of frmRecepcionPedido)(Sub(f)
                                                 ClicCelda(Control(Of DataGridView)(f, "DgvDetalle"), 0, 0)
                                                 Pulsar(f, "Button3")
                                                 ruta = f.dgv_Archivos.Rows(0).Cells("RUTA").Value   ' the invoice files, reloaded
                                                 Clic(f, "Button1")
                                             End Sub)
            Ejecutar(Sub() ClicCelda(Grid(m), Fila(m, det), 3))
            Assert.Contains("Nueva lista con material faltante creada!", Mensajes)
        End Using
        Assert.Equal(4D, CDec(Dato("requisicion_detalle", "cantidad", "id_detalle", det)))
        Dim nueva = CInt(Valor("SELECT MAX(id_ListaCompra) FROM ListaCompra WHERE id_requisicion = @p0", req))
        Assert.NotEqual(lista, nueva)
        Assert.Equal(6D, CDec(Valor("SELECT cantidad FROM requisicion_detalle WHERE id_ListaCompra = @p0 AND status_partida = 4", nueva)))
        Assert.Equal(Configuration.ConfigurationManager.AppSettings("FilePath") & "/FAC.pdf", ruta)
    End Sub
End Class
